Namespace eBook.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xEBC760010
    Inherits eBookGeneralRibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xEBC760010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SaveBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.QueryMemoEdit = New DevExpress.XtraEditors.MemoEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.VariablesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.VariablesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ModuleGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.VariableGridColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.ParamSourceRepoMainRadioButton = New System.Windows.Forms.RadioButton()
        Me.VariableRadioButton = New System.Windows.Forms.RadioButton()
        Me.ConstanteRadioButton = New System.Windows.Forms.RadioButton()
        Me.TerminarSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.VariableTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ConstanteTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.PreviewTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.ParamRepoMainTextEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.QueryMemoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.VariablesGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VariablesGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.VariableTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConstanteTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ParamRepoMainTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        'RibbonControl.ExpandCollapseItem
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SaveBarButtonItem})
        Me.RibbonControl.LargeImages = Me.LargeImageCollection
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(782, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.PanelControl2)
        Me.ClientPanel.Controls.Add(Me.PanelControl1)
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(782, 418)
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
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Configuración"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.SaveBarButtonItem)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = " "
        '
        'SaveBarButtonItem
        '
        Me.SaveBarButtonItem.Caption = "Guardar"
        Me.SaveBarButtonItem.Id = 8
        Me.SaveBarButtonItem.ImageOptions.DisabledLargeImageIndex = 1
        Me.SaveBarButtonItem.ImageOptions.LargeImageIndex = 1
        Me.SaveBarButtonItem.Name = "SaveBarButtonItem"
        '
        'LargeImageCollection
        '
        Me.LargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageCollection.ImageStream = CType(resources.GetObject("LargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageCollection.Images.SetKeyName(0, "Save 2.png")
        Me.LargeImageCollection.Images.SetKeyName(1, "Save.png")
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.QueryMemoEdit)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 298)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(782, 120)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'QueryMemoEdit
        '
        Me.QueryMemoEdit.EditValue = ""
        Me.QueryMemoEdit.Location = New System.Drawing.Point(12, 12)
        Me.QueryMemoEdit.MenuManager = Me.RibbonControl
        Me.QueryMemoEdit.Name = "QueryMemoEdit"
        Me.QueryMemoEdit.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.QueryMemoEdit.Properties.Appearance.Options.UseFont = True
        Me.QueryMemoEdit.Size = New System.Drawing.Size(758, 96)
        Me.QueryMemoEdit.StyleController = Me.LayoutControl1
        Me.QueryMemoEdit.TabIndex = 4
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(782, 120)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.QueryMemoEdit
        Me.LayoutControlItem1.CustomizationFormText = "LayoutControlItem1"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(762, 100)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.VariablesGridControl)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(323, 298)
        Me.PanelControl1.TabIndex = 1
        '
        'VariablesGridControl
        '
        Me.VariablesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VariablesGridControl.Location = New System.Drawing.Point(0, 0)
        Me.VariablesGridControl.MainView = Me.VariablesGridView
        Me.VariablesGridControl.MenuManager = Me.RibbonControl
        Me.VariablesGridControl.Name = "VariablesGridControl"
        Me.VariablesGridControl.Size = New System.Drawing.Size(323, 298)
        Me.VariablesGridControl.TabIndex = 0
        Me.VariablesGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.VariablesGridView})
        '
        'VariablesGridView
        '
        Me.VariablesGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ModuleGridColumn, Me.VariableGridColumn})
        Me.VariablesGridView.GridControl = Me.VariablesGridControl
        Me.VariablesGridView.Name = "VariablesGridView"
        '
        'ModuleGridColumn
        '
        Me.ModuleGridColumn.Caption = "Nombre del Modulo"
        Me.ModuleGridColumn.FieldName = "MODULE_NAME"
        Me.ModuleGridColumn.Name = "ModuleGridColumn"
        Me.ModuleGridColumn.OptionsColumn.AllowEdit = False
        Me.ModuleGridColumn.OptionsColumn.ReadOnly = True
        Me.ModuleGridColumn.Visible = True
        Me.ModuleGridColumn.VisibleIndex = 0
        '
        'VariableGridColumn
        '
        Me.VariableGridColumn.Caption = "Variable"
        Me.VariableGridColumn.FieldName = "VAR_NAME"
        Me.VariableGridColumn.Name = "VariableGridColumn"
        Me.VariableGridColumn.OptionsColumn.AllowEdit = False
        Me.VariableGridColumn.OptionsColumn.ReadOnly = True
        Me.VariableGridColumn.Visible = True
        Me.VariableGridColumn.VisibleIndex = 1
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.LayoutControl2)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Location = New System.Drawing.Point(323, 0)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(459, 298)
        Me.PanelControl2.TabIndex = 2
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.ParamSourceRepoMainRadioButton)
        Me.LayoutControl2.Controls.Add(Me.VariableRadioButton)
        Me.LayoutControl2.Controls.Add(Me.ConstanteRadioButton)
        Me.LayoutControl2.Controls.Add(Me.TerminarSimpleButton)
        Me.LayoutControl2.Controls.Add(Me.VariableTextEdit)
        Me.LayoutControl2.Controls.Add(Me.ConstanteTextEdit)
        Me.LayoutControl2.Controls.Add(Me.PreviewTextEdit)
        Me.LayoutControl2.Controls.Add(Me.ParamRepoMainTextEdit)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(-1026, 79, 650, 400))
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(459, 298)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'ParamSourceRepoMainRadioButton
        '
        Me.ParamSourceRepoMainRadioButton.Location = New System.Drawing.Point(12, 70)
        Me.ParamSourceRepoMainRadioButton.Name = "ParamSourceRepoMainRadioButton"
        Me.ParamSourceRepoMainRadioButton.Size = New System.Drawing.Size(20, 25)
        Me.ParamSourceRepoMainRadioButton.TabIndex = 14
        Me.ParamSourceRepoMainRadioButton.TabStop = True
        Me.ParamSourceRepoMainRadioButton.UseVisualStyleBackColor = True
        Me.ParamSourceRepoMainRadioButton.Visible = False
        '
        'VariableRadioButton
        '
        Me.VariableRadioButton.Location = New System.Drawing.Point(12, 41)
        Me.VariableRadioButton.Name = "VariableRadioButton"
        Me.VariableRadioButton.Size = New System.Drawing.Size(20, 25)
        Me.VariableRadioButton.TabIndex = 13
        Me.VariableRadioButton.TabStop = True
        Me.VariableRadioButton.Text = "RadioButton2"
        Me.VariableRadioButton.UseVisualStyleBackColor = True
        '
        'ConstanteRadioButton
        '
        Me.ConstanteRadioButton.Location = New System.Drawing.Point(12, 12)
        Me.ConstanteRadioButton.Name = "ConstanteRadioButton"
        Me.ConstanteRadioButton.Size = New System.Drawing.Size(20, 25)
        Me.ConstanteRadioButton.TabIndex = 12
        Me.ConstanteRadioButton.TabStop = True
        Me.ConstanteRadioButton.Text = " "
        Me.ConstanteRadioButton.UseVisualStyleBackColor = True
        '
        'TerminarSimpleButton
        '
        Me.TerminarSimpleButton.Location = New System.Drawing.Point(345, 240)
        Me.TerminarSimpleButton.Name = "TerminarSimpleButton"
        Me.TerminarSimpleButton.Size = New System.Drawing.Size(102, 22)
        Me.TerminarSimpleButton.StyleController = Me.LayoutControl2
        Me.TerminarSimpleButton.TabIndex = 9
        Me.TerminarSimpleButton.Text = "Terminar"
        '
        'VariableTextEdit
        '
        Me.VariableTextEdit.Location = New System.Drawing.Point(109, 41)
        Me.VariableTextEdit.MenuManager = Me.RibbonControl
        Me.VariableTextEdit.Name = "VariableTextEdit"
        Me.VariableTextEdit.Size = New System.Drawing.Size(338, 20)
        Me.VariableTextEdit.StyleController = Me.LayoutControl2
        Me.VariableTextEdit.TabIndex = 7
        '
        'ConstanteTextEdit
        '
        Me.ConstanteTextEdit.Location = New System.Drawing.Point(109, 12)
        Me.ConstanteTextEdit.MenuManager = Me.RibbonControl
        Me.ConstanteTextEdit.Name = "ConstanteTextEdit"
        Me.ConstanteTextEdit.Size = New System.Drawing.Size(338, 20)
        Me.ConstanteTextEdit.StyleController = Me.LayoutControl2
        Me.ConstanteTextEdit.TabIndex = 6
        '
        'PreviewTextEdit
        '
        Me.PreviewTextEdit.Location = New System.Drawing.Point(12, 240)
        Me.PreviewTextEdit.MenuManager = Me.RibbonControl
        Me.PreviewTextEdit.Name = "PreviewTextEdit"
        Me.PreviewTextEdit.Size = New System.Drawing.Size(329, 20)
        Me.PreviewTextEdit.StyleController = Me.LayoutControl2
        Me.PreviewTextEdit.TabIndex = 8
        '
        'ParamRepoMainTextEdit
        '
        Me.ParamRepoMainTextEdit.Location = New System.Drawing.Point(109, 70)
        Me.ParamRepoMainTextEdit.MenuManager = Me.RibbonControl
        Me.ParamRepoMainTextEdit.Name = "ParamRepoMainTextEdit"
        Me.ParamRepoMainTextEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ParamRepoMainTextEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.ParamRepoMainTextEdit.Size = New System.Drawing.Size(338, 20)
        Me.ParamRepoMainTextEdit.StyleController = Me.LayoutControl2
        Me.ParamRepoMainTextEdit.TabIndex = 16
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup2"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem1, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.EmptySpaceItem5, Me.LayoutControlItem6, Me.LayoutControlItem8, Me.LayoutControlItem2, Me.LayoutControlItem7, Me.LayoutControlItem10})
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(459, 298)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 87)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(439, 141)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ConstanteTextEdit
        Me.LayoutControlItem3.CustomizationFormText = "Constante"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(24, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(415, 29)
        Me.LayoutControlItem3.Text = "Constante"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(70, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.VariableTextEdit
        Me.LayoutControlItem4.CustomizationFormText = "Variable"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(24, 29)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(415, 29)
        Me.LayoutControlItem4.Text = "Variable"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(70, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.PreviewTextEdit
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 228)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(333, 26)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 254)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(439, 24)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.TerminarSimpleButton
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem6"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(333, 228)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(106, 26)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.ConstanteRadioButton
        Me.LayoutControlItem8.CustomizationFormText = "LayoutControlItem8"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(24, 29)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.VariableRadioButton
        Me.LayoutControlItem2.CustomizationFormText = "LayoutControlItem2"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 29)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(24, 29)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.ParamSourceRepoMainRadioButton
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 58)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(24, 29)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.ParamRepoMainTextEdit
        Me.LayoutControlItem10.Location = New System.Drawing.Point(24, 58)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(415, 29)
        Me.LayoutControlItem10.Text = "Reporte Padre"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(70, 13)
        Me.LayoutControlItem10.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'xEBC760010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(782, 579)
        Me.Name = "xEBC760010"
        Me.Text = "Configuracion de Parametros"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.QueryMemoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.VariablesGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VariablesGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.VariableTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConstanteTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ParamRepoMainTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents SaveBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents QueryMemoEdit As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents VariablesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents VariableTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents ConstanteTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents VariablesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TerminarSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PreviewTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ModuleGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VariableGridColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents VariableRadioButton As RadioButton
    Friend WithEvents ConstanteRadioButton As RadioButton
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ParamSourceRepoMainRadioButton As RadioButton
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ParamRepoMainTextEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
