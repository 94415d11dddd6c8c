<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC640013
  Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

  'Form reemplaza a Dispose para limpiar la lista de componentes.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Requerido por el Diseñador de Windows Forms
  Private components As System.ComponentModel.IContainer

  'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
  'Se puede modificar usando el Diseñador de Windows Forms.  
  'No lo modifique con el editor de código.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC640013))
    Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
    Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
    Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
    Me.ImportBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
    Me.DownloadBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
    Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
    Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
    Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
    Me.GridColumnRfc = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnRazonSocial = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnIva = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnTotal = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnFolio = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnSubTotal = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnDescripcion = New DevExpress.XtraGrid.Columns.GridColumn()
    Me.GridColumnImporte = New DevExpress.XtraGrid.Columns.GridColumn()
    CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ClientPanel.SuspendLayout()
    CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'RibbonControl
    '
    Me.RibbonControl.ExpandCollapseItem.Id = 0
    Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem, Me.ImportBarButtonItem, Me.DownloadBarButtonItem})
    Me.RibbonControl.LargeImages = Me.LargeImageCollection
    Me.RibbonControl.MaxItemId = 11
    Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
    Me.RibbonControl.Size = New System.Drawing.Size(782, 131)
    Me.RibbonControl.Toolbar.ShowCustomizeItem = False
    '
    'ClientPanel
    '
    Me.ClientPanel.Controls.Add(Me.GridControl1)
    Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
    Me.ClientPanel.Size = New System.Drawing.Size(782, 417)
    '
    'GeneralSmallImageCollection
    '
    Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
    Me.GeneralSmallImageCollection.Images.SetKeyName(0, "exit_24_hot.png")
    Me.GeneralSmallImageCollection.Images.SetKeyName(1, "user_32.png")
    Me.GeneralSmallImageCollection.Images.SetKeyName(2, "win_32_hot.png")
    Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Help.png")
    '
    'RibbonPage1
    '
    Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.RibbonPageGroup2})
    Me.RibbonPage1.Name = "RibbonPage1"
    Me.RibbonPage1.Text = "Importacion de facturas"
    '
    'RibbonPageGroup1
    '
    Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
    Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
    Me.RibbonPageGroup1.Text = "Guardar"
    '
    'SaveBarButtonItem
    '
    Me.SaveBarButtonItem.Caption = "Guardar"
    Me.SaveBarButtonItem.Id = 8
    Me.SaveBarButtonItem.LargeImageIndex = 0
    Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
    '
    'RibbonPageGroup2
    '
    Me.RibbonPageGroup2.ItemLinks.Add(Me.ImportBarButtonItem)
    Me.RibbonPageGroup2.ItemLinks.Add(Me.DownloadBarButtonItem)
    Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
    Me.RibbonPageGroup2.Text = "Herramientas"
    '
    'ImportBarButtonItem
    '
    Me.ImportBarButtonItem.Caption = "Importar Formato"
    Me.ImportBarButtonItem.Id = 9
    Me.ImportBarButtonItem.LargeImageIndex = 2
    Me.ImportBarButtonItem.Name = "ImportBarButtonItem"
    '
    'DownloadBarButtonItem
    '
    Me.DownloadBarButtonItem.Caption = "Descargar Formato"
    Me.DownloadBarButtonItem.Id = 10
    Me.DownloadBarButtonItem.LargeImageIndex = 1
    Me.DownloadBarButtonItem.Name = "DownloadBarButtonItem"
    Me.DownloadBarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    '
    'LargeImageCollection
    '
    Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
    Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
    Me.LargeImageCollection.Images.SetKeyName(0, "Save.png")
    Me.LargeImageCollection.Images.SetKeyName(1, "1381616792_application-vnd.png")
    Me.LargeImageCollection.Images.SetKeyName(2, "1381616792_application-vndj.png")
    '
    'GridControl1
    '
    Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GridControl1.Location = New System.Drawing.Point(0, 0)
    Me.GridControl1.MainView = Me.GridView1
    Me.GridControl1.Name = "GridControl1"
    Me.GridControl1.Size = New System.Drawing.Size(782, 417)
    Me.GridControl1.TabIndex = 6
    Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
    '
    'GridView1
    '
    Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnRfc, Me.GridColumnRazonSocial, Me.GridColumnIva, Me.GridColumnTotal, Me.GridColumnFolio, Me.GridColumnSubTotal, Me.GridColumnDescripcion, Me.GridColumnImporte})
    Me.GridView1.GridControl = Me.GridControl1
    Me.GridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Sum, "Importe", Me.GridColumnImporte, "")})
    Me.GridView1.Name = "GridView1"
    Me.GridView1.OptionsBehavior.AutoExpandAllGroups = True
    '
    'GridColumnRfc
    '
    Me.GridColumnRfc.Caption = "RFC"
    Me.GridColumnRfc.FieldName = "Rfc"
    Me.GridColumnRfc.Name = "GridColumnRfc"
    Me.GridColumnRfc.OptionsColumn.AllowEdit = False
    Me.GridColumnRfc.OptionsColumn.ReadOnly = True
    Me.GridColumnRfc.Visible = True
    Me.GridColumnRfc.VisibleIndex = 0
    '
    'GridColumnRazonSocial
    '
    Me.GridColumnRazonSocial.Caption = "Razon Social"
    Me.GridColumnRazonSocial.FieldName = "Name"
    Me.GridColumnRazonSocial.Name = "GridColumnRazonSocial"
    Me.GridColumnRazonSocial.OptionsColumn.AllowEdit = False
    Me.GridColumnRazonSocial.OptionsColumn.ReadOnly = True
    Me.GridColumnRazonSocial.Visible = True
    Me.GridColumnRazonSocial.VisibleIndex = 1
    '
    'GridColumnIva
    '
    Me.GridColumnIva.Caption = "IVA"
    Me.GridColumnIva.DisplayFormat.FormatString = "##,###,##0.00"
    Me.GridColumnIva.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
    Me.GridColumnIva.FieldName = "IVACalculado"
    Me.GridColumnIva.Name = "GridColumnIva"
    Me.GridColumnIva.OptionsColumn.AllowEdit = False
    Me.GridColumnIva.OptionsColumn.ReadOnly = True
    Me.GridColumnIva.Visible = True
    Me.GridColumnIva.VisibleIndex = 3
    '
    'GridColumnTotal
    '
    Me.GridColumnTotal.Caption = "Total"
    Me.GridColumnTotal.DisplayFormat.FormatString = "##,###,##0.00"
    Me.GridColumnTotal.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
    Me.GridColumnTotal.FieldName = "Total"
    Me.GridColumnTotal.Name = "GridColumnTotal"
    Me.GridColumnTotal.OptionsColumn.AllowEdit = False
    Me.GridColumnTotal.OptionsColumn.ReadOnly = True
    Me.GridColumnTotal.Visible = True
    Me.GridColumnTotal.VisibleIndex = 4
    '
    'GridColumnFolio
    '
    Me.GridColumnFolio.Caption = "Folio"
    Me.GridColumnFolio.FieldName = "Folio"
    Me.GridColumnFolio.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.Value
    Me.GridColumnFolio.Name = "GridColumnFolio"
    Me.GridColumnFolio.OptionsColumn.AllowEdit = False
    Me.GridColumnFolio.OptionsColumn.ReadOnly = True
    Me.GridColumnFolio.Visible = True
    Me.GridColumnFolio.VisibleIndex = 5
    '
    'GridColumnSubTotal
    '
    Me.GridColumnSubTotal.Caption = "SubTotal"
    Me.GridColumnSubTotal.FieldName = "SubTotal"
    Me.GridColumnSubTotal.Name = "GridColumnSubTotal"
    Me.GridColumnSubTotal.Visible = True
    Me.GridColumnSubTotal.VisibleIndex = 2
    '
    'GridColumnDescripcion
    '
    Me.GridColumnDescripcion.Caption = "Descripción"
    Me.GridColumnDescripcion.FieldName = "Descripcion"
    Me.GridColumnDescripcion.Name = "GridColumnDescripcion"
    Me.GridColumnDescripcion.Visible = True
    Me.GridColumnDescripcion.VisibleIndex = 6
    '
    'GridColumnImporte
    '
    Me.GridColumnImporte.Caption = "Importe"
    Me.GridColumnImporte.FieldName = "Importe"
    Me.GridColumnImporte.Name = "GridColumnImporte"
    Me.GridColumnImporte.Visible = True
    Me.GridColumnImporte.VisibleIndex = 7
    '
    'xFEC640013
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(782, 579)
    Me.Name = "xFEC640013"
    Me.Text = "Importacion de facturas"
    CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ClientPanel.ResumeLayout(False)
    CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents ImportBarButtonItem As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents DownloadBarButtonItem As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
  Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
  Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
  Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
  Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
  Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
  Friend WithEvents GridColumnRfc As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnRazonSocial As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnIva As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnTotal As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnFolio As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnSubTotal As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnDescripcion As DevExpress.XtraGrid.Columns.GridColumn
  Friend WithEvents GridColumnImporte As DevExpress.XtraGrid.Columns.GridColumn
End Class
