Namespace eBook.Forms
Partial Class xEBC560012_old
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip13 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem41 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem41 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem13 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem42 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xEBC560012_old))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem16 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem17 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem21 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem19 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem22 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem33 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem33 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem34 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem35 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem34 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem36 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem37 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem35 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem38 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem39 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem36 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem40 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem43 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem42 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem44 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip11 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem45 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem43 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem46 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem47 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem44 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem48 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip14 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem49 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem45 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem14 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem50 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip15 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem51 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem46 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem15 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem52 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip16 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem53 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem47 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem16 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem54 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip17 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem55 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem48 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem17 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem56 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip18 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem57 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem49 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem18 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem58 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.GeneralBarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.FilterBar = New DevExpress.XtraBars.Bar()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarLargeButtonItem1 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ProgressRepositoryItemProgressBar = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.SelectAllRepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.SubsetGridControl = New DevExpress.XtraGrid.GridControl()
        Me.SubSetGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SubsetRibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.PrincipalRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.AddBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.EditBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DeleteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FilterBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.UpdateBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SignDocumentBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CancelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DescartarBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FirmasPorLoteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.TerminarCicloBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SeguimientoRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RegistrarLlamadaBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.CalendarizarSeguimientoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.HistoralSeguimientosBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ProcessesRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ToolsRibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PrintPreviewBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExportExcelBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SendEmailBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.FirmaXLoteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SplashScreenManager1 = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(WaitForm1), True, True)
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GeneralBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProgressRepositoryItemProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectAllRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubsetGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubSetGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.AddBarButtonItem, Me.EditBarButtonItem, Me.PrintPreviewBarButtonItem, Me.ExportExcelBarButtonItem, Me.SendEmailBarButtonItem, Me.FilterBarButtonItem, Me.DeleteBarButtonItem, Me.SaveBarButtonItem, Me.UpdateBarButtonItem, Me.SignDocumentBarButtonItem, Me.CancelBarButtonItem, Me.DescartarBarButtonItem, Me.TerminarCicloBarButtonItem, Me.RegistrarLlamadaBarButtonItem, Me.CalendarizarSeguimientoBarButtonItem, Me.HistoralSeguimientosBarButtonItem, Me.FirmaXLoteBarButtonItem, Me.FirmasPorLoteBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.MaxItemId = 26
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.SubsetRibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(1458, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.SubsetGridControl)
        Me.ClientPanel.Controls.Add(Me.barDockControlLeft)
        Me.ClientPanel.Controls.Add(Me.barDockControlRight)
        Me.ClientPanel.Controls.Add(Me.barDockControlBottom)
        Me.ClientPanel.Controls.Add(Me.barDockControlTop)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(1458, 418)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "zoom_16.png")
        '
        'GeneralBarManager
        '
        Me.GeneralBarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.FilterBar})
        Me.GeneralBarManager.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Main", New System.Guid("430bf02b-bc96-4c31-bd8e-85b0ddf38315"))})
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlTop)
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlBottom)
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlLeft)
        Me.GeneralBarManager.DockControls.Add(Me.barDockControlRight)
        Me.GeneralBarManager.Form = Me.ClientPanel
        Me.GeneralBarManager.Images = Me.GeneralSmallImageCollection
        Me.GeneralBarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarLargeButtonItem1, Me.SearchBarButtonItem})
        Me.GeneralBarManager.LargeImages = Me.LargeImageCollection
        Me.GeneralBarManager.MaxItemId = 21
        Me.GeneralBarManager.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.ProgressRepositoryItemProgressBar, Me.SelectAllRepositoryItemCheckEdit})
        '
        'FilterBar
        '
        Me.FilterBar.BarName = "Barra de filtros"
        Me.FilterBar.DockCol = 0
        Me.FilterBar.DockRow = 0
        Me.FilterBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.FilterBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SearchBarButtonItem)})
        Me.FilterBar.OptionsBar.AllowQuickCustomization = False
        Me.FilterBar.OptionsBar.MultiLine = True
        Me.FilterBar.OptionsBar.UseWholeRow = True
        Me.FilterBar.Text = "Custom 5"
        '
        'SearchBarButtonItem
        '
        Me.SearchBarButtonItem.Caption = "Buscar"
        Me.SearchBarButtonItem.Id = 18
        Me.SearchBarButtonItem.ImageOptions.ImageIndex = 4
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        Me.SearchBarButtonItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem41.Text = "Buscar"
        ToolTipItem41.LeftIndent = 6
        ToolTipItem41.Text = "Realizar una busqueda en el subconjunto dependiendo de los criterios seleccionado" & _
    "s en los filtros."
        ToolTipTitleItem42.LeftIndent = 6
        ToolTipTitleItem42.Text = "RalleNia"
        SuperToolTip13.Items.Add(ToolTipTitleItem41)
        SuperToolTip13.Items.Add(ToolTipItem41)
        SuperToolTip13.Items.Add(ToolTipSeparatorItem13)
        SuperToolTip13.Items.Add(ToolTipTitleItem42)
        Me.SearchBarButtonItem.SuperTip = SuperToolTip13
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.GeneralBarManager
        Me.barDockControlTop.Size = New System.Drawing.Size(1458, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 418)
        Me.barDockControlBottom.Manager = Me.GeneralBarManager
        Me.barDockControlBottom.Size = New System.Drawing.Size(1458, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.GeneralBarManager
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 387)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1458, 31)
        Me.barDockControlRight.Manager = Me.GeneralBarManager
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 387)
        '
        'BarLargeButtonItem1
        '
        Me.BarLargeButtonItem1.Caption = "Prueba"
        Me.BarLargeButtonItem1.Id = 9
        Me.BarLargeButtonItem1.ImageOptions.LargeImageIndex = 0
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "exit_32_hot.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "add_24.png")
        Me.LargeImageCollection.Images.SetKeyName(2, "draw_24.png")
        Me.LargeImageCollection.Images.SetKeyName(3, "delete_32_hot.png")
        Me.LargeImageCollection.Images.SetKeyName(4, "mail_32.png")
        Me.LargeImageCollection.Images.SetKeyName(5, "mailbox_32.png")
        Me.LargeImageCollection.Images.SetKeyName(6, "excel_export.gif")
        Me.LargeImageCollection.Images.SetKeyName(7, "confg_32.png")
        Me.LargeImageCollection.Images.SetKeyName(8, "Mail 2.png")
        Me.LargeImageCollection.Images.SetKeyName(9, "Table Row Add.png")
        Me.LargeImageCollection.Images.SetKeyName(10, "Table Row View.png")
        Me.LargeImageCollection.Images.SetKeyName(11, "ExcelIcon64.png")
        Me.LargeImageCollection.Images.SetKeyName(12, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(13, "Filter.png")
        Me.LargeImageCollection.Images.SetKeyName(14, "Table Row Delete.png")
        Me.LargeImageCollection.Images.SetKeyName(15, "Save 2.png")
        Me.LargeImageCollection.Images.SetKeyName(16, "Excel.png")
        Me.LargeImageCollection.Images.SetKeyName(17, "Printer.png")
        Me.LargeImageCollection.Images.SetKeyName(18, "Save.png")
        Me.LargeImageCollection.Images.SetKeyName(19, "Search.png")
        Me.LargeImageCollection.Images.SetKeyName(20, "Documents Refresh.png")
        Me.LargeImageCollection.Images.SetKeyName(21, "Contact Edit.png")
        Me.LargeImageCollection.Images.SetKeyName(22, "Contact Delete.png")
        Me.LargeImageCollection.Images.SetKeyName(23, "Contact Restricted.png")
        Me.LargeImageCollection.Images.SetKeyName(24, "Calendarizar_Seguimiento.png")
        Me.LargeImageCollection.Images.SetKeyName(25, "Historial_Seguimiento.png")
        Me.LargeImageCollection.Images.SetKeyName(26, "Registrar_Llamada.png")
        Me.LargeImageCollection.Images.SetKeyName(27, "Contact Edit 2.png")
        '
        'ProgressRepositoryItemProgressBar
        '
        Me.ProgressRepositoryItemProgressBar.Name = "ProgressRepositoryItemProgressBar"
        '
        'SelectAllRepositoryItemCheckEdit
        '
        Me.SelectAllRepositoryItemCheckEdit.AutoHeight = False
        Me.SelectAllRepositoryItemCheckEdit.DisplayValueUnchecked = "Seleccionar todos"
        Me.SelectAllRepositoryItemCheckEdit.Name = "SelectAllRepositoryItemCheckEdit"
        '
        'SubsetGridControl
        '
        Me.SubsetGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubsetGridControl.Location = New System.Drawing.Point(0, 31)
        Me.SubsetGridControl.MainView = Me.SubSetGridView
        Me.SubsetGridControl.MenuManager = Me.GeneralBarManager
        Me.SubsetGridControl.Name = "SubsetGridControl"
        Me.SubsetGridControl.Size = New System.Drawing.Size(1458, 387)
        Me.SubsetGridControl.TabIndex = 5
        Me.SubsetGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.SubSetGridView})
        '
        'SubSetGridView
        '
        Me.SubSetGridView.Appearance.ViewCaption.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.SubSetGridView.Appearance.ViewCaption.Options.UseFont = True
        Me.SubSetGridView.GridControl = Me.SubsetGridControl
        Me.SubSetGridView.GroupPanelText = "Arrastra una columna aqui para agrupar mediante esa columna"
        Me.SubSetGridView.Name = "SubSetGridView"
        Me.SubSetGridView.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.SubSetGridView.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.SubSetGridView.OptionsBehavior.Editable = False
        Me.SubSetGridView.OptionsPrint.AutoWidth = False
        Me.SubSetGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SubSetGridView.OptionsSelection.MultiSelect = True
        Me.SubSetGridView.OptionsView.BestFitMaxRowCount = 100
        Me.SubSetGridView.OptionsView.ColumnAutoWidth = False
        Me.SubSetGridView.OptionsView.ShowFooter = True
        Me.SubSetGridView.OptionsView.ShowViewCaption = True
        '
        'SubsetRibbonPage
        '
        Me.SubsetRibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PrincipalRibbonPageGroup, Me.RibbonPageGroup1, Me.SeguimientoRibbonPageGroup, Me.ProcessesRibbonPageGroup, Me.ToolsRibbonPageGroup})
        Me.SubsetRibbonPage.Name = "SubsetRibbonPage"
        Me.SubsetRibbonPage.Text = "Subconjunto"
        '
        'PrincipalRibbonPageGroup
        '
        Me.PrincipalRibbonPageGroup.ItemLinks.Add(Me.AddBarButtonItem)
        Me.PrincipalRibbonPageGroup.ItemLinks.Add(Me.EditBarButtonItem)
        Me.PrincipalRibbonPageGroup.ItemLinks.Add(Me.DeleteBarButtonItem)
        Me.PrincipalRibbonPageGroup.Name = "PrincipalRibbonPageGroup"
        Me.PrincipalRibbonPageGroup.Text = "Principal"
        '
        'AddBarButtonItem
        '
        Me.AddBarButtonItem.Caption = "Agregar"
        Me.AddBarButtonItem.Description = "Agrega un elemento al subconjunto actual"
        Me.AddBarButtonItem.Id = 7
        Me.AddBarButtonItem.ImageOptions.LargeImageIndex = 9
        Me.AddBarButtonItem.Name = "AddBarButtonItem"
        ToolTipTitleItem1.Text = "Agregar"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Agrega un elemento al subconjunto actual"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "RalleNia"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.AddBarButtonItem.SuperTip = SuperToolTip1
        '
        'EditBarButtonItem
        '
        Me.EditBarButtonItem.Caption = "Editar"
        Me.EditBarButtonItem.Description = "Edita el elemento seleccionado actualmente"
        Me.EditBarButtonItem.Id = 8
        Me.EditBarButtonItem.ImageOptions.LargeImageIndex = 10
        Me.EditBarButtonItem.Name = "EditBarButtonItem"
        ToolTipTitleItem16.Text = "Editar"
        ToolTipItem16.LeftIndent = 6
        ToolTipItem16.Text = "Edita el elemento seleccionado actualmente"
        ToolTipTitleItem17.LeftIndent = 6
        ToolTipTitleItem17.Text = "RalleNia"
        SuperToolTip2.Items.Add(ToolTipTitleItem16)
        SuperToolTip2.Items.Add(ToolTipItem16)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem17)
        Me.EditBarButtonItem.SuperTip = SuperToolTip2
        '
        'DeleteBarButtonItem
        '
        Me.DeleteBarButtonItem.Caption = "Eliminar"
        Me.DeleteBarButtonItem.Id = 13
        Me.DeleteBarButtonItem.ImageOptions.LargeImageIndex = 14
        Me.DeleteBarButtonItem.Name = "DeleteBarButtonItem"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.FilterBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.UpdateBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SignDocumentBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.CancelBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.DescartarBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.FirmasPorLoteBarButtonItem)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.TerminarCicloBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Opciones"
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 14
        Me.SaveBarButtonItem.ImageOptions.LargeImageIndex = 18
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        ToolTipTitleItem18.Text = "Guardar"
        ToolTipItem17.LeftIndent = 6
        ToolTipItem17.Text = "Guarda en la base de datos las modificaciones que haya realizado en la informació" & _
    "n del subconjunto"
        ToolTipTitleItem19.LeftIndent = 6
        ToolTipTitleItem19.Text = "RalleNia"
        SuperToolTip3.Items.Add(ToolTipTitleItem18)
        SuperToolTip3.Items.Add(ToolTipItem17)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem19)
        Me.SaveBarButtonItem.SuperTip = SuperToolTip3
        '
        'FilterBarButtonItem
        '
        Me.FilterBarButtonItem.Caption = "Filtrar"
        Me.FilterBarButtonItem.Description = "Filtrar el contenido del subconjunto"
        Me.FilterBarButtonItem.Id = 12
        Me.FilterBarButtonItem.ImageOptions.LargeImageIndex = 13
        Me.FilterBarButtonItem.Name = "FilterBarButtonItem"
        ToolTipTitleItem21.Text = "Filtrar"
        ToolTipItem19.LeftIndent = 6
        ToolTipItem19.Text = "Filtrar el contenido del subconjunto"
        ToolTipTitleItem22.LeftIndent = 6
        ToolTipTitleItem22.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem21)
        SuperToolTip5.Items.Add(ToolTipItem19)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem22)
        Me.FilterBarButtonItem.SuperTip = SuperToolTip5
        '
        'UpdateBarButtonItem
        '
        Me.UpdateBarButtonItem.Caption = "Actualizar"
        Me.UpdateBarButtonItem.Id = 15
        Me.UpdateBarButtonItem.ImageOptions.LargeImageIndex = 20
        Me.UpdateBarButtonItem.Name = "UpdateBarButtonItem"
        ToolTipTitleItem33.Text = "Actualizar"
        ToolTipItem33.LeftIndent = 6
        ToolTipItem33.Text = "Mediante este botón podrá actualizar nuevamente la información con la base de dat" & _
    "os."
        ToolTipTitleItem34.LeftIndent = 6
        ToolTipTitleItem34.Text = "RalleNia"
        SuperToolTip6.Items.Add(ToolTipTitleItem33)
        SuperToolTip6.Items.Add(ToolTipItem33)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem34)
        Me.UpdateBarButtonItem.SuperTip = SuperToolTip6
        '
        'SignDocumentBarButtonItem
        '
        Me.SignDocumentBarButtonItem.Caption = "Firmar Documento"
        Me.SignDocumentBarButtonItem.Id = 16
        Me.SignDocumentBarButtonItem.ImageOptions.LargeImageIndex = 21
        Me.SignDocumentBarButtonItem.Name = "SignDocumentBarButtonItem"
        ToolTipTitleItem35.Text = "Firmar Documento"
        ToolTipItem34.LeftIndent = 6
        ToolTipItem34.Text = "Permite agregarle una firma al documento."
        ToolTipTitleItem36.LeftIndent = 6
        ToolTipTitleItem36.Text = "RalleNia"
        SuperToolTip7.Items.Add(ToolTipTitleItem35)
        SuperToolTip7.Items.Add(ToolTipItem34)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem36)
        Me.SignDocumentBarButtonItem.SuperTip = SuperToolTip7
        Me.SignDocumentBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'CancelBarButtonItem
        '
        Me.CancelBarButtonItem.Caption = "Cancelar Firma"
        Me.CancelBarButtonItem.Id = 17
        Me.CancelBarButtonItem.ImageOptions.LargeImageIndex = 23
        Me.CancelBarButtonItem.Name = "CancelBarButtonItem"
        ToolTipTitleItem37.Text = "Cancelar Firma"
        ToolTipItem35.LeftIndent = 6
        ToolTipItem35.Text = "Permite cancelar la firma del documento"
        ToolTipTitleItem38.LeftIndent = 6
        ToolTipTitleItem38.Text = "RalleNia"
        SuperToolTip8.Items.Add(ToolTipTitleItem37)
        SuperToolTip8.Items.Add(ToolTipItem35)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem38)
        Me.CancelBarButtonItem.SuperTip = SuperToolTip8
        Me.CancelBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'DescartarBarButtonItem
        '
        Me.DescartarBarButtonItem.Caption = "Descartar Documento"
        Me.DescartarBarButtonItem.Id = 18
        Me.DescartarBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.DescartarBarButtonItem.Name = "DescartarBarButtonItem"
        ToolTipTitleItem39.Text = "Descartar Documento"
        ToolTipItem36.LeftIndent = 6
        ToolTipItem36.Text = "Permite descartar un documento"
        ToolTipTitleItem40.LeftIndent = 6
        ToolTipTitleItem40.Text = "RalleNia"
        SuperToolTip9.Items.Add(ToolTipTitleItem39)
        SuperToolTip9.Items.Add(ToolTipItem36)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem40)
        Me.DescartarBarButtonItem.SuperTip = SuperToolTip9
        Me.DescartarBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'FirmasPorLoteBarButtonItem
        '
        Me.FirmasPorLoteBarButtonItem.Caption = "Firmas Por Lote"
        Me.FirmasPorLoteBarButtonItem.Id = 25
        Me.FirmasPorLoteBarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.FirmasPorLoteBarButtonItem.Name = "FirmasPorLoteBarButtonItem"
        ToolTipTitleItem43.Text = "Firmas Por Lote"
        ToolTipItem42.LeftIndent = 6
        ToolTipItem42.Text = "Te permite crear y firmar lotes de firmas."
        ToolTipTitleItem44.LeftIndent = 6
        ToolTipTitleItem44.Text = "RalleNia"
        SuperToolTip10.Items.Add(ToolTipTitleItem43)
        SuperToolTip10.Items.Add(ToolTipItem42)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem44)
        Me.FirmasPorLoteBarButtonItem.SuperTip = SuperToolTip10
        Me.FirmasPorLoteBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'TerminarCicloBarButtonItem
        '
        Me.TerminarCicloBarButtonItem.Caption = "Terminar Ciclo"
        Me.TerminarCicloBarButtonItem.Id = 20
        Me.TerminarCicloBarButtonItem.ImageOptions.LargeImageIndex = 7
        Me.TerminarCicloBarButtonItem.Name = "TerminarCicloBarButtonItem"
        ToolTipTitleItem45.Text = "Terminar Ciclo"
        ToolTipItem43.LeftIndent = 6
        ToolTipItem43.Text = "Permite terminar el documento en el ciclo de firmas, usando el procedimiento conf" & _
    "igurado previamente."
        ToolTipTitleItem46.LeftIndent = 6
        ToolTipTitleItem46.Text = "RalleNia"
        SuperToolTip11.Items.Add(ToolTipTitleItem45)
        SuperToolTip11.Items.Add(ToolTipItem43)
        SuperToolTip11.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip11.Items.Add(ToolTipTitleItem46)
        Me.TerminarCicloBarButtonItem.SuperTip = SuperToolTip11
        Me.TerminarCicloBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'SeguimientoRibbonPageGroup
        '
        Me.SeguimientoRibbonPageGroup.ItemLinks.Add(Me.RegistrarLlamadaBarButtonItem)
        Me.SeguimientoRibbonPageGroup.ItemLinks.Add(Me.CalendarizarSeguimientoBarButtonItem)
        Me.SeguimientoRibbonPageGroup.ItemLinks.Add(Me.HistoralSeguimientosBarButtonItem)
        Me.SeguimientoRibbonPageGroup.Name = "SeguimientoRibbonPageGroup"
        Me.SeguimientoRibbonPageGroup.Text = "Seguimiento"
        '
        'RegistrarLlamadaBarButtonItem
        '
        Me.RegistrarLlamadaBarButtonItem.Caption = "Registrar Llamada"
        Me.RegistrarLlamadaBarButtonItem.Id = 21
        Me.RegistrarLlamadaBarButtonItem.ImageOptions.LargeImageIndex = 26
        Me.RegistrarLlamadaBarButtonItem.Name = "RegistrarLlamadaBarButtonItem"
        ToolTipTitleItem47.Text = "Registrar Llamada"
        ToolTipItem44.LeftIndent = 6
        ToolTipItem44.Text = "Registra una llamada realizada."
        ToolTipTitleItem48.LeftIndent = 6
        ToolTipTitleItem48.Text = "RalleNia"
        SuperToolTip12.Items.Add(ToolTipTitleItem47)
        SuperToolTip12.Items.Add(ToolTipItem44)
        SuperToolTip12.Items.Add(ToolTipSeparatorItem12)
        SuperToolTip12.Items.Add(ToolTipTitleItem48)
        Me.RegistrarLlamadaBarButtonItem.SuperTip = SuperToolTip12
        '
        'CalendarizarSeguimientoBarButtonItem
        '
        Me.CalendarizarSeguimientoBarButtonItem.Caption = "Calendarizar Seguimiento"
        Me.CalendarizarSeguimientoBarButtonItem.Id = 22
        Me.CalendarizarSeguimientoBarButtonItem.ImageOptions.LargeImageIndex = 24
        Me.CalendarizarSeguimientoBarButtonItem.Name = "CalendarizarSeguimientoBarButtonItem"
        ToolTipTitleItem49.Text = "Calendarizar Seguimiento"
        ToolTipItem45.LeftIndent = 6
        ToolTipItem45.Text = "Calendariza una actividad de seguimiento al documento actualmente seleccionado."
        ToolTipTitleItem50.LeftIndent = 6
        ToolTipTitleItem50.Text = "RalleNia"
        SuperToolTip14.Items.Add(ToolTipTitleItem49)
        SuperToolTip14.Items.Add(ToolTipItem45)
        SuperToolTip14.Items.Add(ToolTipSeparatorItem14)
        SuperToolTip14.Items.Add(ToolTipTitleItem50)
        Me.CalendarizarSeguimientoBarButtonItem.SuperTip = SuperToolTip14
        '
        'HistoralSeguimientosBarButtonItem
        '
        Me.HistoralSeguimientosBarButtonItem.Caption = "Historial de Seguimientos"
        Me.HistoralSeguimientosBarButtonItem.Id = 23
        Me.HistoralSeguimientosBarButtonItem.ImageOptions.LargeImageIndex = 25
        Me.HistoralSeguimientosBarButtonItem.Name = "HistoralSeguimientosBarButtonItem"
        ToolTipTitleItem51.Text = "Historial de Seguimientos"
        ToolTipItem46.LeftIndent = 6
        ToolTipItem46.Text = "Muestra una pantalla con el historial de los seguimientos registrados al document" & _
    "o seleccionado."
        ToolTipTitleItem52.LeftIndent = 6
        ToolTipTitleItem52.Text = "RalleNia"
        SuperToolTip15.Items.Add(ToolTipTitleItem51)
        SuperToolTip15.Items.Add(ToolTipItem46)
        SuperToolTip15.Items.Add(ToolTipSeparatorItem15)
        SuperToolTip15.Items.Add(ToolTipTitleItem52)
        Me.HistoralSeguimientosBarButtonItem.SuperTip = SuperToolTip15
        '
        'ProcessesRibbonPageGroup
        '
        Me.ProcessesRibbonPageGroup.Name = "ProcessesRibbonPageGroup"
        Me.ProcessesRibbonPageGroup.Text = "Procesos"
        Me.ProcessesRibbonPageGroup.Visible = False
        '
        'ToolsRibbonPageGroup
        '
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.PrintPreviewBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.ExportExcelBarButtonItem)
        Me.ToolsRibbonPageGroup.ItemLinks.Add(Me.SendEmailBarButtonItem)
        Me.ToolsRibbonPageGroup.Name = "ToolsRibbonPageGroup"
        Me.ToolsRibbonPageGroup.Text = "Herramientas"
        '
        'PrintPreviewBarButtonItem
        '
        Me.PrintPreviewBarButtonItem.Caption = "Vista Preliminar"
        Me.PrintPreviewBarButtonItem.Description = "Observa una vista preliminar de la vista actual"
        Me.PrintPreviewBarButtonItem.Id = 9
        Me.PrintPreviewBarButtonItem.ImageOptions.LargeImageIndex = 17
        Me.PrintPreviewBarButtonItem.Name = "PrintPreviewBarButtonItem"
        ToolTipTitleItem53.Text = "Vista Preliminar"
        ToolTipItem47.LeftIndent = 6
        ToolTipItem47.Text = "Observa una vista preliminar del subconjunto."
        ToolTipTitleItem54.LeftIndent = 6
        ToolTipTitleItem54.Text = "RalleNia"
        SuperToolTip16.Items.Add(ToolTipTitleItem53)
        SuperToolTip16.Items.Add(ToolTipItem47)
        SuperToolTip16.Items.Add(ToolTipSeparatorItem16)
        SuperToolTip16.Items.Add(ToolTipTitleItem54)
        Me.PrintPreviewBarButtonItem.SuperTip = SuperToolTip16
        '
        'ExportExcelBarButtonItem
        '
        Me.ExportExcelBarButtonItem.Caption = "Exportar a Excel"
        Me.ExportExcelBarButtonItem.Description = "Exporta la vista actual del subconjunto a un archivo de excel."
        Me.ExportExcelBarButtonItem.Id = 10
        Me.ExportExcelBarButtonItem.ImageOptions.LargeImageIndex = 16
        Me.ExportExcelBarButtonItem.Name = "ExportExcelBarButtonItem"
        ToolTipTitleItem55.Text = "Exportar a Excel"
        ToolTipItem48.LeftIndent = 6
        ToolTipItem48.Text = "Exporta la vista actual del subconjunto a un archivo de excel."
        ToolTipTitleItem56.LeftIndent = 6
        ToolTipTitleItem56.Text = "RalleNia"
        SuperToolTip17.Items.Add(ToolTipTitleItem55)
        SuperToolTip17.Items.Add(ToolTipItem48)
        SuperToolTip17.Items.Add(ToolTipSeparatorItem17)
        SuperToolTip17.Items.Add(ToolTipTitleItem56)
        Me.ExportExcelBarButtonItem.SuperTip = SuperToolTip17
        '
        'SendEmailBarButtonItem
        '
        Me.SendEmailBarButtonItem.Caption = "Enviar Correo"
        Me.SendEmailBarButtonItem.Description = "Envia un correo al registro especificado"
        Me.SendEmailBarButtonItem.Id = 11
        Me.SendEmailBarButtonItem.ImageOptions.LargeImageIndex = 8
        Me.SendEmailBarButtonItem.Name = "SendEmailBarButtonItem"
        ToolTipTitleItem57.Text = "Enviar Correo"
        ToolTipItem49.LeftIndent = 6
        ToolTipItem49.Text = "Envia un correo al registro especificado"
        ToolTipTitleItem58.LeftIndent = 6
        ToolTipTitleItem58.Text = "RalleNia"
        SuperToolTip18.Items.Add(ToolTipTitleItem57)
        SuperToolTip18.Items.Add(ToolTipItem49)
        SuperToolTip18.Items.Add(ToolTipSeparatorItem18)
        SuperToolTip18.Items.Add(ToolTipTitleItem58)
        Me.SendEmailBarButtonItem.SuperTip = SuperToolTip18
        '
        'FirmaXLoteBarButtonItem
        '
        Me.FirmaXLoteBarButtonItem.Caption = "Firmas por Lote"
        Me.FirmaXLoteBarButtonItem.Id = 24
        Me.FirmaXLoteBarButtonItem.ImageOptions.LargeImageIndex = 27
        Me.FirmaXLoteBarButtonItem.Name = "FirmaXLoteBarButtonItem"
        '
        'SplashScreenManager1
        '
        Me.SplashScreenManager1.ClosingDelay = 500
        '
        'xEBC560012_old
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1458, 579)
        Me.Name = "xEBC560012_old"
        Me.Text = "NOMBRE DEL SUBCONJUNTO"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GeneralBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProgressRepositoryItemProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectAllRepositoryItemCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubsetGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubSetGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
