<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC710011
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC710011))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.bbtnNuevo = New DevExpress.XtraBars.BarLargeButtonItem
        Me.bbtnGuardar = New DevExpress.XtraBars.BarLargeButtonItem
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.sbpVersion = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.SmallImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumnId = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumnDescripcion = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumnTipo = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.GridColumnFileName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemButtonEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.GridColumnPreview = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemButtonEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
        Me.GridColumnReport = New DevExpress.XtraGrid.Columns.GridColumn
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemButtonEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar3})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Opciones", New System.Guid("3a1adc48-f1fe-4744-8763-16f4e1b17496"))})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.SmallImage
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbtnNuevo, Me.BarStaticItem1, Me.sbpVersion, Me.bbtnGuardar})
        Me.BarManager1.LargeImages = Me.LargeImage
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 7
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnNuevo), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnGuardar)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'bbtnNuevo
        '
        Me.bbtnNuevo.Caption = "Nuevo"
        Me.bbtnNuevo.Id = 3
        Me.bbtnNuevo.LargeImageIndex = 0
        Me.bbtnNuevo.Name = "bbtnNuevo"
        '
        'bbtnGuardar
        '
        Me.bbtnGuardar.Caption = "Guardar"
        Me.bbtnGuardar.Id = 6
        Me.bbtnGuardar.LargeImageIndex = 1
        Me.bbtnGuardar.Name = "bbtnGuardar"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.sbpVersion)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "xFEC710011"
        Me.BarStaticItem1.Id = 4
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbpVersion
        '
        Me.sbpVersion.Caption = "v2.0.0"
        Me.sbpVersion.Id = 5
        Me.sbpVersion.Name = "sbpVersion"
        Me.sbpVersion.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(590, 56)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 256)
        Me.barDockControlBottom.Size = New System.Drawing.Size(590, 29)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 56)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 200)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(590, 56)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 200)
        '
        'SmallImage
        '
        Me.SmallImage.ImageStream = CType(resources.GetObject("SmallImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImage.Images.SetKeyName(0, "File Documents Check_16x16.png")
        Me.SmallImage.Images.SetKeyName(1, "Symbol Delete_16x16.png")
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Documents New_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Documents Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Symbol Delete_32x32.png")
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 56)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemButtonEdit1, Me.RepositoryItemButtonEdit2, Me.RepositoryItemComboBox1})
        Me.GridControl1.Size = New System.Drawing.Size(590, 200)
        Me.GridControl1.TabIndex = 6
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnId, Me.GridColumnDescripcion, Me.GridColumnTipo, Me.GridColumnFileName, Me.GridColumnPreview, Me.GridColumnReport})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumnId
        '
        Me.GridColumnId.Caption = "#"
        Me.GridColumnId.FieldName = "NUM_DOC"
        Me.GridColumnId.Name = "GridColumnId"
        Me.GridColumnId.OptionsColumn.AllowEdit = False
        Me.GridColumnId.OptionsColumn.ReadOnly = True
        Me.GridColumnId.Visible = True
        Me.GridColumnId.VisibleIndex = 0
        Me.GridColumnId.Width = 25
        '
        'GridColumnDescripcion
        '
        Me.GridColumnDescripcion.Caption = "Descripcion"
        Me.GridColumnDescripcion.FieldName = "TemplateName"
        Me.GridColumnDescripcion.Name = "GridColumnDescripcion"
        Me.GridColumnDescripcion.Visible = True
        Me.GridColumnDescripcion.VisibleIndex = 1
        Me.GridColumnDescripcion.Width = 252
        '
        'GridColumnTipo
        '
        Me.GridColumnTipo.Caption = "Tipo"
        Me.GridColumnTipo.ColumnEdit = Me.RepositoryItemComboBox1
        Me.GridColumnTipo.FieldName = "ReportType"
        Me.GridColumnTipo.Name = "GridColumnTipo"
        Me.GridColumnTipo.Visible = True
        Me.GridColumnTipo.VisibleIndex = 2
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {"Rptx", "Rpt"})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        Me.RepositoryItemComboBox1.NullText = "Rptx"
        Me.RepositoryItemComboBox1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumnFileName
        '
        Me.GridColumnFileName.Caption = "Plantilla"
        Me.GridColumnFileName.ColumnEdit = Me.RepositoryItemButtonEdit1
        Me.GridColumnFileName.FieldName = "ReportName"
        Me.GridColumnFileName.Name = "GridColumnFileName"
        Me.GridColumnFileName.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        Me.GridColumnFileName.Visible = True
        Me.GridColumnFileName.VisibleIndex = 3
        Me.GridColumnFileName.Width = 224
        '
        'RepositoryItemButtonEdit1
        '
        Me.RepositoryItemButtonEdit1.AutoHeight = False
        Me.RepositoryItemButtonEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit1.Name = "RepositoryItemButtonEdit1"
        Me.RepositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumnPreview
        '
        Me.GridColumnPreview.Caption = "Vista Previa"
        Me.GridColumnPreview.ColumnEdit = Me.RepositoryItemButtonEdit2
        Me.GridColumnPreview.FieldName = "GridColumnPreview"
        Me.GridColumnPreview.Name = "GridColumnPreview"
        Me.GridColumnPreview.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumnPreview.Width = 25
        '
        'RepositoryItemButtonEdit2
        '
        Me.RepositoryItemButtonEdit2.AutoHeight = False
        Me.RepositoryItemButtonEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemButtonEdit2.Name = "RepositoryItemButtonEdit2"
        Me.RepositoryItemButtonEdit2.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'GridColumnReport
        '
        Me.GridColumnReport.Caption = "Report"
        Me.GridColumnReport.FieldName = "Report"
        Me.GridColumnReport.Name = "GridColumnReport"
        Me.GridColumnReport.OptionsColumn.AllowEdit = False
        Me.GridColumnReport.OptionsColumn.ReadOnly = True
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "DevExpress Style"
        '
        'xFEC710011
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 285)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xFEC710011"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formatos de Impresion"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemButtonEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents SmallImage As DevExpress.Utils.ImageCollection
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnDescripcion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFileName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents bbtnNuevo As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbpVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents GridColumnPreview As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemButtonEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents GridColumnTipo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents bbtnGuardar As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents GridColumnReport As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
End Class
