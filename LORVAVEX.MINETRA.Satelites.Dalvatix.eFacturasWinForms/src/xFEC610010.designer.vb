<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xFEC610010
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
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xFEC610010))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbtnFile = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnFolder = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnValidate = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnSave = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.bbtnSalir = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.sbpForm = New DevExpress.XtraBars.BarStaticItem()
        Me.sbpVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.sbpMessages = New DevExpress.XtraBars.BarStaticItem()
        Me.sbpProgress = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.XSDBar = New DevExpress.XtraBars.Bar()
        Me.ImportInBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.ImportInRepositoryItemComboBox = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.XSDFilenameBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.XsdFilenameRepositoryItemButtonEdit = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarLargeButtonItem4 = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFileName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIsValid = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnResult = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportInRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XsdFilenameRepositoryItemButtonEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar3, Me.XSDBar})
        Me.BarManager1.Categories.AddRange(New DevExpress.XtraBars.BarManagerCategory() {New DevExpress.XtraBars.BarManagerCategory("Add", New System.Guid("1273f262-4550-4238-a007-43917479bdf7")), New DevExpress.XtraBars.BarManagerCategory("Process", New System.Guid("9bb248f7-0fde-46f5-850a-ba78c14e5702")), New DevExpress.XtraBars.BarManagerCategory("State", New System.Guid("f56617e3-8169-4224-a2b8-a3acc7e42989"))})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbtnFile, Me.sbpForm, Me.sbpVersion, Me.bbtnFolder, Me.bbtnValidate, Me.BarLargeButtonItem4, Me.bbtnSave, Me.bbtnSalir, Me.sbpProgress, Me.sbpMessages, Me.XSDFilenameBarEditItem, Me.ImportInBarEditItem})
        Me.BarManager1.LargeImages = Me.LargeImage
        Me.BarManager1.MaxItemId = 14
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1, Me.RepositoryItemPictureEdit1, Me.XsdFilenameRepositoryItemButtonEdit, Me.RepositoryItemComboBox1, Me.ImportInRepositoryItemComboBox})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnFile), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnValidate), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnSave), New DevExpress.XtraBars.LinkPersistInfo(Me.bbtnSalir)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Process"
        '
        'bbtnFile
        '
        Me.bbtnFile.Caption = "Archivo"
        Me.bbtnFile.CategoryGuid = New System.Guid("1273f262-4550-4238-a007-43917479bdf7")
        Me.bbtnFile.Id = 0
        Me.bbtnFile.LargeImageIndex = 0
        Me.bbtnFile.Name = "bbtnFile"
        ToolTipTitleItem1.Text = "Archivo:"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Agregar archivo CFD para su validación y autenticación."
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.bbtnFile.SuperTip = SuperToolTip1
        '
        'bbtnFolder
        '
        Me.bbtnFolder.Caption = "Folder"
        Me.bbtnFolder.CategoryGuid = New System.Guid("1273f262-4550-4238-a007-43917479bdf7")
        Me.bbtnFolder.Id = 3
        Me.bbtnFolder.LargeImageIndex = 1
        Me.bbtnFolder.Name = "bbtnFolder"
        ToolTipTitleItem2.Text = "Folder:"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Agregar los CFD's contenido en la carpeta seleccionada para su validación y auten" & _
            "ticación."
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.bbtnFolder.SuperTip = SuperToolTip2
        '
        'bbtnValidate
        '
        Me.bbtnValidate.Caption = "Validar"
        Me.bbtnValidate.CategoryGuid = New System.Guid("9bb248f7-0fde-46f5-850a-ba78c14e5702")
        Me.bbtnValidate.Id = 4
        Me.bbtnValidate.LargeImageIndex = 2
        Me.bbtnValidate.Name = "bbtnValidate"
        ToolTipTitleItem3.Text = "Validar:"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Validar estructura y autenticidad de los CFD's seleccionados."
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.bbtnValidate.SuperTip = SuperToolTip3
        '
        'bbtnSave
        '
        Me.bbtnSave.Caption = "Guardar"
        Me.bbtnSave.CategoryGuid = New System.Guid("9bb248f7-0fde-46f5-850a-ba78c14e5702")
        Me.bbtnSave.Id = 6
        Me.bbtnSave.LargeImageIndex = 3
        Me.bbtnSave.Name = "bbtnSave"
        ToolTipTitleItem4.Text = "Guardar:"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Guardar la información de los CFD's validados correctamente."
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.bbtnSave.SuperTip = SuperToolTip4
        '
        'bbtnSalir
        '
        Me.bbtnSalir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbtnSalir.Caption = "Salir"
        Me.bbtnSalir.Id = 7
        Me.bbtnSalir.LargeImageIndex = 4
        Me.bbtnSalir.Name = "bbtnSalir"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.sbpForm), New DevExpress.XtraBars.LinkPersistInfo(Me.sbpVersion), New DevExpress.XtraBars.LinkPersistInfo(Me.sbpMessages), New DevExpress.XtraBars.LinkPersistInfo(Me.sbpProgress)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "StatusBar"
        '
        'sbpForm
        '
        Me.sbpForm.Caption = "FRMNAME"
        Me.sbpForm.CategoryGuid = New System.Guid("f56617e3-8169-4224-a2b8-a3acc7e42989")
        Me.sbpForm.Id = 1
        Me.sbpForm.Name = "sbpForm"
        Me.sbpForm.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbpVersion
        '
        Me.sbpVersion.Caption = "v2.0.0"
        Me.sbpVersion.CategoryGuid = New System.Guid("f56617e3-8169-4224-a2b8-a3acc7e42989")
        Me.sbpVersion.Id = 2
        Me.sbpVersion.Name = "sbpVersion"
        Me.sbpVersion.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbpMessages
        '
        Me.sbpMessages.Caption = "Message"
        Me.sbpMessages.Id = 9
        Me.sbpMessages.Name = "sbpMessages"
        Me.sbpMessages.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'sbpProgress
        '
        Me.sbpProgress.Caption = "Procesador"
        Me.sbpProgress.Edit = Me.RepositoryItemProgressBar1
        Me.sbpProgress.Id = 8
        Me.sbpProgress.Name = "sbpProgress"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'XSDBar
        '
        Me.XSDBar.BarName = "XSDBar"
        Me.XSDBar.DockCol = 0
        Me.XSDBar.DockRow = 1
        Me.XSDBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.XSDBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ImportInBarEditItem), New DevExpress.XtraBars.LinkPersistInfo(Me.XSDFilenameBarEditItem)})
        Me.XSDBar.OptionsBar.AllowQuickCustomization = False
        Me.XSDBar.OptionsBar.DrawDragBorder = False
        Me.XSDBar.OptionsBar.UseWholeRow = True
        Me.XSDBar.Text = "Custom 4"
        '
        'ImportInBarEditItem
        '
        Me.ImportInBarEditItem.Caption = "Importar En:"
        Me.ImportInBarEditItem.Edit = Me.ImportInRepositoryItemComboBox
        Me.ImportInBarEditItem.Id = 13
        Me.ImportInBarEditItem.Name = "ImportInBarEditItem"
        Me.ImportInBarEditItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipTitleItem5.Text = "Importar En"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Indica en donde desea importar las facturas especificadas. Recuerde que puede imp" & _
            "ortarla como facturas emitidas o en la sección de facturas recibidas."
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = "RalleNia"
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip5.Items.Add(ToolTipTitleItem6)
        Me.ImportInBarEditItem.SuperTip = SuperToolTip5
        Me.ImportInBarEditItem.Width = 120
        '
        'ImportInRepositoryItemComboBox
        '
        Me.ImportInRepositoryItemComboBox.AutoHeight = False
        Me.ImportInRepositoryItemComboBox.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImportInRepositoryItemComboBox.Items.AddRange(New Object() {"Facturas Emitidas", "Facturas Recibidas"})
        Me.ImportInRepositoryItemComboBox.Name = "ImportInRepositoryItemComboBox"
        '
        'XSDFilenameBarEditItem
        '
        Me.XSDFilenameBarEditItem.AutoFillWidth = True
        Me.XSDFilenameBarEditItem.Caption = "Archivo Xsd:"
        Me.XSDFilenameBarEditItem.Edit = Me.XsdFilenameRepositoryItemButtonEdit
        Me.XSDFilenameBarEditItem.Id = 11
        Me.XSDFilenameBarEditItem.Name = "XSDFilenameBarEditItem"
        Me.XSDFilenameBarEditItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipTitleItem7.Text = "Archivo Xsd"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Archivo de esquemas de xml utilizado para validar la estructura básica de los arc" & _
            "hivos XML a importar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = "RalleNia"
        SuperToolTip6.Items.Add(ToolTipTitleItem7)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem2)
        SuperToolTip6.Items.Add(ToolTipTitleItem8)
        Me.XSDFilenameBarEditItem.SuperTip = SuperToolTip6
        Me.XSDFilenameBarEditItem.Width = 350
        '
        'XsdFilenameRepositoryItemButtonEdit
        '
        Me.XsdFilenameRepositoryItemButtonEdit.AutoHeight = False
        Me.XsdFilenameRepositoryItemButtonEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.XsdFilenameRepositoryItemButtonEdit.Name = "XsdFilenameRepositoryItemButtonEdit"
        Me.XsdFilenameRepositoryItemButtonEdit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(684, 90)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 483)
        Me.barDockControlBottom.Size = New System.Drawing.Size(684, 29)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 90)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 393)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(684, 90)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 393)
        '
        'BarLargeButtonItem4
        '
        Me.BarLargeButtonItem4.Caption = "Guardar"
        Me.BarLargeButtonItem4.Id = 5
        Me.BarLargeButtonItem4.Name = "BarLargeButtonItem4"
        '
        'LargeImage
        '
        Me.LargeImage.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "Document 2 Add_32x32.png")
        Me.LargeImage.Images.SetKeyName(1, "Folder Add_32x32.png")
        Me.LargeImage.Images.SetKeyName(2, "Symbol Check_32x32.png")
        Me.LargeImage.Images.SetKeyName(3, "Guardar_32x32.png")
        Me.LargeImage.Images.SetKeyName(4, "Logout.png")
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 90)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.BarManager1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemHyperLinkEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(684, 393)
        Me.GridControl1.TabIndex = 4
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnId, Me.GridColumnFileName, Me.GridColumnIsValid, Me.GridColumnResult})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumnId
        '
        Me.GridColumnId.Caption = "ID"
        Me.GridColumnId.FieldName = "NUM_DOC"
        Me.GridColumnId.Name = "GridColumnId"
        Me.GridColumnId.OptionsColumn.AllowEdit = False
        Me.GridColumnId.OptionsColumn.AllowFocus = False
        Me.GridColumnId.OptionsColumn.ReadOnly = True
        '
        'GridColumnFileName
        '
        Me.GridColumnFileName.Caption = "Archivo CFD"
        Me.GridColumnFileName.FieldName = "CfdFileName"
        Me.GridColumnFileName.Name = "GridColumnFileName"
        Me.GridColumnFileName.OptionsColumn.AllowEdit = False
        Me.GridColumnFileName.OptionsColumn.AllowFocus = False
        Me.GridColumnFileName.OptionsColumn.ReadOnly = True
        Me.GridColumnFileName.Visible = True
        Me.GridColumnFileName.VisibleIndex = 0
        Me.GridColumnFileName.Width = 584
        '
        'GridColumnIsValid
        '
        Me.GridColumnIsValid.Caption = "Valida"
        Me.GridColumnIsValid.FieldName = "IsValid"
        Me.GridColumnIsValid.MaxWidth = 60
        Me.GridColumnIsValid.MinWidth = 60
        Me.GridColumnIsValid.Name = "GridColumnIsValid"
        Me.GridColumnIsValid.OptionsColumn.AllowEdit = False
        Me.GridColumnIsValid.OptionsColumn.AllowFocus = False
        Me.GridColumnIsValid.OptionsColumn.ReadOnly = True
        Me.GridColumnIsValid.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.GridColumnIsValid.Visible = True
        Me.GridColumnIsValid.VisibleIndex = 1
        Me.GridColumnIsValid.Width = 60
        '
        'GridColumnResult
        '
        Me.GridColumnResult.Caption = "Mensaje"
        Me.GridColumnResult.ColumnEdit = Me.RepositoryItemHyperLinkEdit1
        Me.GridColumnResult.FieldName = "ResultMessage"
        Me.GridColumnResult.Name = "GridColumnResult"
        Me.GridColumnResult.Visible = True
        Me.GridColumnResult.VisibleIndex = 2
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        Me.RepositoryItemHyperLinkEdit1.SingleClick = True
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "DevExpress Style"
        '
        'xFEC610010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 512)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xFEC610010"
        Me.Text = "@Dalvatix - Recepcion de CFD's"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportInRepositoryItemComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XsdFilenameRepositoryItemButtonEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Friend WithEvents bbtnFile As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents sbpForm As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents sbpVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbtnFolder As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnValidate As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents bbtnSave As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarLargeButtonItem4 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents bbtnSalir As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents GridColumnId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnFileName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnIsValid As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnResult As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents sbpProgress As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents sbpMessages As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents XSDBar As DevExpress.XtraBars.Bar
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents XSDFilenameBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents XsdFilenameRepositoryItemButtonEdit As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents ImportInBarEditItem As DevExpress.XtraBars.BarEditItem
    Friend WithEvents ImportInRepositoryItemComboBox As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel

End Class
