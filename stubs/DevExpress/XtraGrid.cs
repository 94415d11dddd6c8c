// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraGrid, written from this project's callers only.
// A GridControl shows its DataSource (DataTable, DataView, DataSet, BindingSource or list) in a DataGridView through a
// BindingSource, and its GridView reads and writes the bound rows. Row handles: data rows are 0..DataRowCount-1 in the
// order shown (grouped columns sort first), group rows are -1, -2, ... and a row added by AddNewRow is
// GridControl.NewItemRowHandle until it is posted. Summaries, appearance and print options are accepted and ignored.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public enum ColumnGroupInterval { Default, Value, Date, DateDay, DateMonth, DateYear, DateRange, Alphabetical, DisplayText }

    public class GridSummaryItem { }

    public class GridColumnSummaryItem : GridSummaryItem
    {
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat) { }
    }

    public class GridGroupSummaryItem : GridSummaryItem
    {
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInColumn, string displayFormat) { }
    }

    public class GridSummaryItemCollection : List<GridSummaryItem> { }

    public class ViewRepositoryCollection : List<BaseView> { }

    /// <summary>A grid: a DataGridView bound to DataSource, read and written through its MainView (a GridView).</summary>
    public class GridControl : UserControl, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;
        public const int NewItemRowHandle = int.MinValue + 1;

        internal readonly DataGridView Table = new DataGridView
        {
            Dock = DockStyle.Fill, AutoGenerateColumns = false, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect, RowHeadersWidth = 24, VirtualMode = true,
            BackgroundColor = SystemColors.Window
        };
        internal readonly BindingSource Binding = new BindingSource();
        object dataSource;
        GridView mainView;

        public GridControl()
        {
            Controls.Add(Table);
            Table.DataSource = Binding;
            Table.DoubleClick += (s, e) => OnDoubleClick(e);
            Table.Click += (s, e) => OnClick(e);
        }

        public ViewRepositoryCollection ViewCollection { get; } = new ViewRepositoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public object MenuManager { get; set; }

        public BaseView MainView
        {
            get => mainView;
            // A view that is not a GridView leaves the grid with no main view here. DevExpress
            // also takes other BaseView kinds, such as card or layout views, as MainView.
            set { mainView = value as GridView; if (mainView != null) mainView.GridControl = this; Rebind(); }
        }

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; Rebind(); }
        }

        void Rebind()
        {
            var source = dataSource is DataSet ds ? (ds.Tables.Count > 0 ? ds.Tables[0] : null) : dataSource;
            if (Binding.DataSource != source)
            {
                // A BindingSource puts its own Filter (none) on the DataView it is given (a table's DefaultView): the view keeps its RowFilter.
                var filter = (source as DataView ?? (source as DataTable)?.DefaultView)?.RowFilter;
                // The DataGridView holds its current row in edit: end it, so values written to that row stay when the source changes.
                if (Binding.Count > 0 && Binding.Position >= 0) Binding.EndEdit();
                Binding.DataSource = source ?? new List<object>();
                Binding.Filter = string.IsNullOrEmpty(filter) ? null : filter;
            }
            mainView?.Attach();
        }

        public void RefreshDataSource() { Binding.ResetBindings(false); mainView?.RefreshData(); }
        public void ForceInitialize() => Rebind();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => Rebind();

        /// <summary>Print preview of the grid: its rows as text in a dialog.</summary>
        public void ShowPrintPreview() => mainView?.ShowPrintPreview();

        /// <summary>
        /// The options argument is not read here. DevExpress applies the XlsxExportOptions it is
        /// given, such as sheet name and text export mode, to the file it writes.
        /// </summary>
        public void ExportToXlsx(string filePath, XtraPrinting.XlsxExportOptions options) => XtraPrinting.SheetWriter.Write(mainView.Cells(), filePath, false);
        public void ExportToXls(string filePath) => XtraPrinting.SheetWriter.Write(mainView.Cells(), filePath, true);
        public void ExportToPdf(string filePath) => XtraPrinting.PdfWriter.Write(mainView.Cells(), filePath);
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowFocus { get; set; } = true;
    }

    /// <summary>A column of a GridView: the field it shows, its caption, place, format and editor.</summary>
    public class GridColumn
    {
        string fieldName = "", caption;
        int visibleIndex = -1, groupIndex = -1;

        public string Name { get; set; } = "";
        public string FieldName { get => fieldName; set { fieldName = value ?? ""; Changed(); } }
        public string Caption { get => caption ?? fieldName; set { caption = value; Changed(); } }
        public string ToolTip { get; set; }
        int width = 75;
        public int Width { get => width; set { if (width == value) return; width = value; Changed(); } }
        internal void Resized(int value) => width = value;
        public int MinWidth { get; set; }
        public int MaxWidth { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public GridSummaryItemCollection Summary { get; } = new GridSummaryItemCollection();
        public UnboundColumnType UnboundType { get; set; }
        public ColumnGroupInterval GroupInterval { get; set; }
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        public RepositoryItem ColumnEdit { get; set; }
        internal GridView View;
        internal XtraEditors.BaseEdit InPlaceEditor;

        public bool Visible
        {
            get => visibleIndex >= 0;
            // Visible = true stores int.MaxValue as VisibleIndex, which only makes the column sort
            // last among the visible ones. DevExpress renumbers the visible columns so their
            // indexes run 0, 1, 2, and so on.
            set { if (value != Visible) VisibleIndex = value ? int.MaxValue : -1; }
        }

        public int VisibleIndex { get => visibleIndex; set { visibleIndex = value; Changed(); } }

        /// <summary>Grouping level (-1: not grouped): grouped columns order the rows and make group rows.</summary>
        public int GroupIndex { get => groupIndex; set { groupIndex = value; Changed(); } }

        void Changed() => View?.ColumnsChanged();
    }

    public class GridColumnCollection : Collection<GridColumn>
    {
        readonly GridView view;
        internal GridColumnCollection(GridView view) { this.view = view; }

        /// <summary>The column with this field name (or name).</summary>
        public GridColumn this[string fieldName] => ColumnByFieldName(fieldName) ?? this.FirstOrDefault(c => c.Name == fieldName);
        public GridColumn ColumnByFieldName(string fieldName) => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) Add(c); }

        protected override void InsertItem(int index, GridColumn item) { base.InsertItem(index, item); item.View = view; view.ColumnsChanged(); }
        protected override void ClearItems() { base.ClearItems(); view.ColumnsChanged(); }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowButtonModeEnum { Default, ShowAlways, ShowForFocusedRow, ShowForFocusedCell, ShowOnlyInEditor }

    /// <summary>A view of a grid's rows.</summary>
    [DesignTimeVisible(false), ToolboxItem(false)]
    public abstract class BaseView : Component, ISupportInitialize
    {
        public string Name { get; set; } = "";
        public GridControl GridControl { get; set; }
        public XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public string ViewCaption { get; set; } = "";
        internal bool Initializing;
        void ISupportInitialize.BeginInit() { Initializing = true; }
        void ISupportInitialize.EndInit() { Initializing = false; EndInit(); }
        internal virtual void EndInit() { }
    }

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, object cellValue, AppearanceObject appearance)
        { RowHandle = rowHandle; Column = column; CellValue = cellValue; Appearance = appearance; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public AppearanceObject Appearance { get; }
    }

    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle)
        { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }

    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }

    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    /// <summary>An unbound cell of a row: IsGetData asks its Value, IsSetData hands on the Value set.</summary>
    public class CustomColumnDataEventArgs : EventArgs
    {
        public CustomColumnDataEventArgs(GridColumn column, object row, object value, bool isGetData) { Column = column; Row = row; Value = value; IsGetData = isGetData; }
        public GridColumn Column { get; }
        public object Row { get; }
        public object Value { get; set; }
        public bool IsGetData { get; }
        public bool IsSetData => !IsGetData;
    }

    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    /// <summary>A view's drawing information; the screens only import its namespace.</summary>
    public class GridViewInfo
    {
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
    }

    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    /// <summary>
    /// No member of these options is read in this stub, so no group panel, footer or view caption
    /// is drawn and columns keep their own widths. In DevExpress these show the group panel, footer
    /// and caption, and ColumnAutoWidth stretches the columns to fill the view's width.
    /// </summary>
    public class GridOptionsView
    {
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowFooter { get; set; }
        public bool ShowViewCaption { get; set; }
        public bool ColumnAutoWidth { get; set; } = true;
        public int BestFitMaxRowCount { get; set; } = -1;
    }

    public class GridOptionsBehavior
    {
        internal Action Changed;
        bool editable = true, readOnly, allowDeleteRows;
        public bool Editable { get => editable; set { editable = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
        public bool AllowDeleteRows { get => allowDeleteRows; set { allowDeleteRows = value; Changed?.Invoke(); } }
        public bool AllowAddRows { get; set; }
        public bool AutoExpandAllGroups { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
    }

    public class GridOptionsSelection
    {
        internal Action Changed;
        bool multiSelect;
        public bool MultiSelect { get => multiSelect; set { multiSelect = value; Changed?.Invoke(); } }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
    }

    public class GridOptionsPrint
    {
        public bool AutoWidth { get; set; } = true;
        public bool PrintFooter { get; set; } = true;
        public bool UsePrintStyles { get; set; } = true;
        public bool ExpandAllDetails { get; set; }
        public bool ExpandAllGroups { get; set; } = true;
    }

    public class GridOptionsFind
    {
        internal Action Changed;
        bool alwaysVisible;
        public bool AlwaysVisible { get => alwaysVisible; set { alwaysVisible = value; Changed?.Invoke(); } }
    }

    public class GridViewAppearances
    {
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
    }

    /// <summary>
    /// Rows and columns of a GridControl. Reads and writes go to the bound rows (DataRowView or list items); unbound
    /// columns keep their values in the view. Grouped columns (GroupIndex) order the rows and make group rows, which
    /// start collapsed unless OptionsBehavior.AutoExpandAllGroups.
    /// </summary>
    public class GridView : BaseView
    {
        readonly Dictionary<object, Dictionary<GridColumn, object>> unbound = new Dictionary<object, Dictionary<GridColumn, object>>();
        List<Group> groups;
        bool attached, building, findShown;
        int lastFocused = GridControl.InvalidRowHandle;
        TextBox findBox;

        class Group
        {
            public int Handle;
            public object Key;
            public GridColumn Column;
            public List<int> Rows;
            public bool Expanded;
        }

        public GridView()
        {
            Columns = new GridColumnCollection(this);
            OptionsBehavior.Changed = ApplyOptions;
            OptionsSelection.Changed = ApplyOptions;
            OptionsFind.Changed = ShowFind;
        }

        public event RowStyleEventHandler RowStyle;
        public event RowCellStyleEventHandler RowCellStyle;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        /// <summary>Raised for unbound cells: a value its handlers give is shown instead of the one the view keeps.</summary>
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler Click;
        /// <summary>Raised when the columns shown, their order or their widths change.</summary>
        public event EventHandler Layout;

        public GridColumnCollection Columns { get; }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public GridOptionsFind OptionsFind { get; } = new GridOptionsFind();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public GridSummaryItemCollection GroupSummary { get; } = new GridSummaryItemCollection();
        public string GroupPanelText { get; set; } = "";

        /// <summary>The list the view shows (a DataView for tables).</summary>
        public object DataSource => Binding?.List;

        DataGridView Table => GridControl?.MainView == this ? GridControl.Table : null;
        BindingSource Binding => GridControl?.MainView == this ? GridControl.Binding : null;
        IList Rows => (IList)Binding ?? new object[0];
        PropertyDescriptorCollection Fields => Binding?.GetItemProperties(null) ?? new PropertyDescriptorCollection(new PropertyDescriptor[0]);
        bool IsUnbound(GridColumn c) => c.UnboundType != UnboundColumnType.Bound || Fields.Find(c.FieldName, true) == null;
        GridColumn ColumnAt(int index) => Table != null && index >= 0 && index < Table.Columns.Count ? Table.Columns[index].Tag as GridColumn : null;

        #region Binding and display

        internal void Attach()
        {
            var table = Table;
            if (table == null) return;
            if (!attached)
            {
                attached = true;
                table.CellFormatting += CellFormatting;
                table.CellValueNeeded += (s, e) => { var c = ColumnAt(e.ColumnIndex); if (c != null) e.Value = GetRowCellValue(e.RowIndex, c); };
                table.CellValuePushed += (s, e) => { var c = ColumnAt(e.ColumnIndex); if (c != null) { SetValue(e.RowIndex, c, c.FieldName, e.Value, false); CellEdited(e.RowIndex, c); } };
                table.CellValueChanged += (s, e) => { var c = ColumnAt(e.ColumnIndex); if (c != null && e.RowIndex >= 0 && !IsUnbound(c)) CellEdited(e.RowIndex, c); };
                table.CurrentCellDirtyStateChanged += (s, e) => { if (table.CurrentCell is DataGridViewCheckBoxCell) table.CommitEdit(DataGridViewDataErrorContexts.Commit); };
                table.CellBeginEdit += (s, e) => { var a = new CancelEventArgs(); ShowingEditor?.Invoke(this, a); e.Cancel = a.Cancel; };
                table.CellContentClick += CellContentClick;
                table.Click += (s, e) => Click?.Invoke(this, e);
                table.ColumnWidthChanged += (s, e) => { if (building) return; (e.Column.Tag as GridColumn)?.Resized(e.Column.Width); Layout?.Invoke(this, EventArgs.Empty); };
                table.DataError += (s, e) => e.ThrowException = false;
                Binding.PositionChanged += (s, e) => FocusChanged();
                Binding.ListChanged += (s, e) => groups = null;
            }
            ColumnsChanged();
            ApplyOptions();
            FocusChanged();
        }

        internal override void EndInit() => ColumnsChanged();

        /// <summary>Makes the DataGridView's columns from the visible columns, in VisibleIndex order.</summary>
        internal void ColumnsChanged()
        {
            var table = Table;
            groups = null;
            if (table == null || building || Initializing) return;
            if (Columns.Count == 0 && OptionsBehavior.AutoPopulateColumns && Fields.Count > 0) { PopulateColumns(); return; }
            building = true;
            table.Columns.Clear();
            foreach (var c in Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList())
            {
                var edit = c.ColumnEdit;
                DataGridViewColumn col =
                    edit is RepositoryItemCheckEdit || c.UnboundType == UnboundColumnType.Boolean
                        || edit == null && Fields.Find(c.FieldName, true)?.PropertyType == typeof(bool) ? new DataGridViewCheckBoxColumn()
                    : edit is RepositoryItemHyperLinkEdit ? new DataGridViewLinkColumn()
                    : edit?.GetType() == typeof(RepositoryItemButtonEdit) ? new DataGridViewButtonColumn()
                    : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                col.Tag = c;
                col.Name = c.Name != "" ? c.Name : c.FieldName;
                col.HeaderText = c.Caption;
                col.Width = c.Width > 0 ? c.Width : 75;
                col.ReadOnly = !c.OptionsColumn.AllowEdit || c.OptionsColumn.ReadOnly;
                if (!IsUnbound(c)) col.DataPropertyName = Fields.Find(c.FieldName, true).Name;
                table.Columns.Add(col);
            }
            var binding = Binding;
            if (binding.SupportsSorting)
            {
                var sort = string.Join(", ", Columns.Where(c => c.GroupIndex >= 0 && !IsUnbound(c)).OrderBy(c => c.GroupIndex).Select(c => Fields.Find(c.FieldName, true).Name));
                if ((binding.Sort ?? "") != sort) binding.Sort = sort == "" ? null : sort;
            }
            building = false;
            Layout?.Invoke(this, EventArgs.Empty);
        }

        void ApplyOptions()
        {
            var table = Table;
            if (table == null) return;
            table.ReadOnly = !OptionsBehavior.Editable || OptionsBehavior.ReadOnly;
            table.MultiSelect = OptionsSelection.MultiSelect;
            table.AllowUserToDeleteRows = OptionsBehavior.AllowDeleteRows;
        }

        /// <summary>Shows the column's display text and applies what RowStyle and RowCellStyle handlers set.</summary>
        void CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            var column = ColumnAt(e.ColumnIndex);
            if (column == null || e.RowIndex < 0) return;
            if (!(e.Value is bool) && (column.DisplayFormat.FormatType != FormatType.None || column.ColumnEdit is RepositoryItemLookUpEdit))
            {
                e.Value = DisplayText(column, e.Value);
                e.FormattingApplied = true;
            }
            var appearance = new AppearanceObject();
            // RowStyle is raised here for every cell as it is formatted, not once per row as in
            // DevExpress. Both handlers share one appearance, so RowCellStyle sees what RowStyle
            // set and can override it.
            RowStyle?.Invoke(this, new RowStyleEventArgs(e.RowIndex, appearance));
            RowCellStyle?.Invoke(this, new RowCellStyleEventArgs(e.RowIndex, column, GetRowCellValue(e.RowIndex, column), appearance));
            if (!appearance.BackColor.IsEmpty) e.CellStyle.BackColor = appearance.BackColor;
            if (!appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = appearance.ForeColor;
            if (appearance.Font != null) e.CellStyle.Font = appearance.Font;
        }

        /// <summary>A click on a check box cell ends its edit at once (Mono's grid marks it dirty only when left); one on a
        /// button or link cell presses the column editor's button or opens its link.</summary>
        void CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            if (Table.CurrentCell is DataGridViewCheckBoxCell) Table.EndEdit();
            var column = ColumnAt(e.ColumnIndex);
            if (column == null || e.RowIndex < 0) return;
            FocusedRowHandle = e.RowIndex;
            var editor = InPlace(column);
            if (editor == null) return;
            editor.EditValue = GetRowCellValue(e.RowIndex, column);
            if (editor is XtraEditors.HyperLinkEdit link) link.Open();
            else if (editor is XtraEditors.ButtonEdit button && button.Properties.Buttons.Count > 0) button.PerformClick(button.Properties.Buttons[0]);
        }

        XtraEditors.BaseEdit InPlace(GridColumn column) =>
            column.ColumnEdit == null ? null : column.InPlaceEditor ?? (column.InPlaceEditor = column.ColumnEdit.CreateEditor());

        /// <summary>A cell edited in the grid: its column editor takes the value (raising its events), then CellValueChanged.</summary>
        void CellEdited(int rowHandle, GridColumn column)
        {
            var value = GetRowCellValue(rowHandle, column);
            var editor = InPlace(column);
            if (editor != null) editor.EditValue = value;
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
        }

        void FocusChanged()
        {
            int now = FocusedRowHandle;
            if (now == lastFocused) return;
            int previous = lastFocused;
            lastFocused = now;
            FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(previous, now));
        }

        void ShowFind()
        {
            if (GridControl == null) return;
            if (findBox == null)
            {
                findBox = new TextBox { Dock = DockStyle.Top, Name = "FindPanel" };
                findBox.TextChanged += (s, e) => Find(findBox.Text);
                GridControl.Controls.Add(findBox);
            }
            findBox.Visible = OptionsFind.AlwaysVisible || findShown;
        }

        /// <summary>Shows a box above the rows; typing in it keeps the rows whose text columns contain the text.</summary>
        public void ShowFindPanel() { findShown = true; ShowFind(); }
        public bool IsFindPanelVisible => findBox != null && findBox.Visible;

        void Find(string text)
        {
            var binding = Binding;
            if (binding == null || !binding.SupportsFiltering) return;
            var fields = Columns.Where(c => c.Visible && !IsUnbound(c) && Fields.Find(c.FieldName, true).PropertyType == typeof(string)).ToList();
            var like = text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]");
            // Only visible bound string columns are searched, through a LIKE filter on the
            // binding, so numbers, dates and look-up text are never matched. DevExpress's find
            // panel matches the display text of the visible columns.
            binding.Filter = text == "" || fields.Count == 0 ? null : string.Join(" OR ", fields.Select(c => "[" + c.FieldName + "] LIKE '%" + like + "%'"));
        }

        /// <summary>Makes a visible column for every field of the data source.</summary>
        public void PopulateColumns()
        {
            building = true;
            Columns.Clear();
            int i = 0;
            foreach (PropertyDescriptor field in Fields) Columns.Add(new GridColumn { FieldName = field.Name, Name = "col" + field.Name, VisibleIndex = i++ });
            building = false;
            ColumnsChanged();
        }

        /// <summary>Writes each column's layout (field, place, width, grouping) to an XML file.</summary>
        public void SaveLayoutToXml(string xmlFile)
        {
            // The file is a DataSet-style XML table with four values per column. It is not
            // DevExpress's layout format, which also holds sorting, filters and view options, so
            // files from one cannot be restored by the other.
            var layout = new DataTable("Column");
            foreach (var name in new[] { "FieldName", "VisibleIndex", "Width", "GroupIndex" }) layout.Columns.Add(name);
            foreach (var c in Columns.Where(c => c.FieldName != "")) layout.Rows.Add(c.FieldName, c.VisibleIndex, c.Width, c.GroupIndex);
            layout.WriteXml(xmlFile, XmlWriteMode.WriteSchema);
        }

        /// <summary>Gives the columns named in a file that SaveLayoutToXml wrote their saved place, width and grouping.</summary>
        public void RestoreLayoutFromXml(string xmlFile)
        {
            var layout = new DataTable();
            layout.ReadXml(xmlFile);
            foreach (DataRow row in layout.Rows)
            {
                var c = Columns.ColumnByFieldName((string)row["FieldName"]);
                if (c == null) continue;
                c.VisibleIndex = int.Parse((string)row["VisibleIndex"]);
                c.Width = int.Parse((string)row["Width"]);
                c.GroupIndex = int.Parse((string)row["GroupIndex"]);
            }
        }

        /// <summary>
        /// Only the rows on screen are measured, and OptionsView.BestFitMaxRowCount is not read.
        /// DevExpress measures up to that many rows, or all rows when it is -1.
        /// </summary>
        public void BestFitColumns() => Table?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells);
        public void RefreshData() { groups = null; Table?.Invalidate(); }

        #endregion

        #region Rows

        public int DataRowCount => Rows.Count;

        List<Group> Groups
        {
            get
            {
                if (groups != null) return groups;
                groups = new List<Group>();
                var by = Columns.Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).FirstOrDefault();
                if (by == null) return groups;
                // Only the grouped column with the lowest GroupIndex makes group rows; further
                // grouped columns only add to the sort in ColumnsChanged. DevExpress nests a level
                // of group rows for each grouped column. Rows are grouped by the text of their
                // values, so 1 and "1" fall into one group.
                foreach (var rows in Enumerable.Range(0, DataRowCount).GroupBy(h => Convert.ToString(GetRowCellValue(h, by))))
                {
                    var list = rows.ToList();
                    groups.Add(new Group { Handle = -(groups.Count + 1), Column = by, Rows = list, Key = GetRowCellValue(list[0], by), Expanded = OptionsBehavior.AutoExpandAllGroups });
                }
                return groups;
            }
        }

        IEnumerable<int> VisibleHandles =>
            Groups.Count == 0 ? Enumerable.Range(0, DataRowCount) : Groups.SelectMany(g => new[] { g.Handle }.Concat(g.Expanded ? g.Rows : new List<int>()));

        /// <summary>The rows shown: group rows and the data rows of expanded groups (all data rows when not grouped).</summary>
        public int RowCount => VisibleHandles.Count();

        public int GetVisibleRowHandle(int visibleIndex) => VisibleHandles.Skip(visibleIndex).Select(h => (int?)h).FirstOrDefault() ?? GridControl.InvalidRowHandle;
        public bool IsDataRow(int rowHandle) => rowHandle >= 0 && rowHandle < DataRowCount;
        public bool IsGroupRow(int rowHandle) => rowHandle < 0 && Groups.Any(g => g.Handle == rowHandle);
        public int GetChildRowCount(int groupRowHandle) => Groups.FirstOrDefault(g => g.Handle == groupRowHandle)?.Rows.Count ?? 0;

        public int GetChildRowHandle(int groupRowHandle, int childIndex)
        {
            var g = Groups.FirstOrDefault(x => x.Handle == groupRowHandle);
            return g != null && childIndex >= 0 && childIndex < g.Rows.Count ? g.Rows[childIndex] : GridControl.InvalidRowHandle;
        }

        /// <summary>The row added by AddNewRow and not yet posted, if any.</summary>
        object NewRow
        {
            get
            {
                int at = Binding?.Position ?? -1;
                return at >= 0 && at < Binding.Count && Binding[at] is DataRowView v && v.IsNew ? v : null;
            }
        }

        /// <summary>The bound object of a row: a DataRowView for tables, else the list item.</summary>
        public object GetRow(int rowHandle) =>
            rowHandle == GridControl.NewItemRowHandle ? NewRow : IsDataRow(rowHandle) ? Rows[rowHandle] : null;

        public DataRow GetDataRow(int rowHandle) => (GetRow(rowHandle) as DataRowView)?.Row;
        public object GetFocusedRow() => GetRow(FocusedRowHandle);
        public DataRow GetFocusedDataRow() => GetDataRow(FocusedRowHandle);

        /// <summary>Index of a row in the data source (its DataTable's rows, or the list).</summary>
        int GetDataSourceRowIndex(int rowHandle)
        {
            var row = GetRow(rowHandle);
            if (row is DataRowView v) return v.Row.Table.Rows.IndexOf(v.Row);
            return row != null && Binding.List is IList list ? list.IndexOf(row) : -1;
        }

        public int GetFocusedDataSourceRowIndex() => GetDataSourceRowIndex(FocusedRowHandle);

        public int GetRowHandle(int dataSourceIndex)
        {
            for (int h = 0; h < DataRowCount; h++) if (GetDataSourceRowIndex(h) == dataSourceIndex) return h;
            return GridControl.InvalidRowHandle;
        }

        /// <summary>The focused row (the grid's current row).</summary>
        public int FocusedRowHandle
        {
            get => NewRow != null ? GridControl.NewItemRowHandle : IsDataRow(Binding?.Position ?? -1) ? Binding.Position : GridControl.InvalidRowHandle;
            set
            {
                // A group row cannot take focus here: its first child row is focused instead. An
                // empty or unknown group leaves the position unchanged. DevExpress can focus the
                // group row itself.
                if (IsGroupRow(value)) value = GetChildRowHandle(value, 0);
                if (IsDataRow(value)) Binding.Position = value;
                FocusChanged();
            }
        }

        public GridColumn FocusedColumn => ColumnAt(Table?.CurrentCell?.ColumnIndex ?? -1);

        public object GetRowCellValue(int rowHandle, GridColumn column) => ValueOf(rowHandle, column, column?.FieldName);
        public object GetRowCellValue(int rowHandle, string fieldName) => ValueOf(rowHandle, Columns[fieldName], fieldName);
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(FocusedRowHandle, column);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(FocusedRowHandle, fieldName);
        public string GetFocusedRowCellDisplayText(GridColumn column) => DisplayText(column, GetFocusedRowCellValue(column));
        public string GetFocusedRowCellDisplayText(string fieldName) => DisplayText(Columns[fieldName], GetFocusedRowCellValue(fieldName));

        static string DisplayText(GridColumn column, object value) =>
            column?.ColumnEdit is RepositoryItemLookUpEdit look ? look.GetDisplayText(value)
            : column == null ? Convert.ToString(value) : column.DisplayFormat.GetDisplayText(value);

        static object Key(object row) => (row as DataRowView)?.Row ?? row;

        object ValueOf(int rowHandle, GridColumn column, string fieldName)
        {
            var group = rowHandle < 0 ? Groups.FirstOrDefault(g => g.Handle == rowHandle) : null;
            if (group != null) return group.Column == column ? group.Key : null;
            var row = GetRow(rowHandle);
            if (row == null) return null;
            if (column != null && IsUnbound(column))
                return UnboundData(column, row, null, true) ?? (unbound.TryGetValue(Key(row), out var values) && values.TryGetValue(column, out var v) ? v : null);
            return Fields.Find(fieldName, true)?.GetValue(row);
        }

        /// <summary>Asks the CustomUnboundColumnData handlers for an unbound cell's value (null: the view's own) or hands them the value set.</summary>
        object UnboundData(GridColumn column, object row, object value, bool get)
        {
            if (CustomUnboundColumnData == null) return null;
            var e = new CustomColumnDataEventArgs(column, row, value, get);
            CustomUnboundColumnData(this, e);
            return get ? e.Value : null;
        }

        public void SetRowCellValue(int rowHandle, GridColumn column, object value) => SetValue(rowHandle, column, column?.FieldName, value, true);
        public void SetRowCellValue(int rowHandle, string fieldName, object value) => SetValue(rowHandle, Columns[fieldName], fieldName, value, true);

        void SetValue(int rowHandle, GridColumn column, string fieldName, object value, bool raise)
        {
            var row = GetRow(rowHandle);
            if (row == null) return;
            if (column != null && IsUnbound(column))
            {
                if (!unbound.TryGetValue(Key(row), out var values)) unbound[Key(row)] = values = new Dictionary<GridColumn, object>();
                values[column] = value;
                UnboundData(column, row, value, false);
            }
            else if (row is DataRowView v && v.Row.Table.Columns.Contains(fieldName))
                v.Row[fieldName] = value ?? DBNull.Value;
            else
                Fields.Find(fieldName, true)?.SetValue(row, value);
            if (Table != null && rowHandle >= 0 && rowHandle < Table.Rows.Count) Table.InvalidateRow(rowHandle);
            if (raise && column != null) CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
        }

        /// <summary>Adds a row to the data source and focuses it; its handle is NewItemRowHandle until it is posted.</summary>
        public void AddNewRow()
        {
            if (Binding == null) return;
            var row = Binding.AddNew();
            Binding.Position = Binding.IndexOf(row);
            FocusChanged();
        }

        /// <summary>Ends the cell edit in progress so its value reaches the row.</summary>
        public void PostEditor() => Table?.EndEdit();

        /// <summary>Posts the focused row (a new row stops being the new-item row).</summary>
        public void UpdateCurrentRow()
        {
            PostEditor();
            Binding?.EndEdit();
            groups = null;
        }

        public int[] GetSelectedRows() =>
            Table == null ? new int[0] : Table.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).OrderBy(i => i).ToArray();

        public void SelectRow(int rowHandle) { if (Table != null && rowHandle >= 0 && rowHandle < Table.Rows.Count) Table.Rows[rowHandle].Selected = true; }
        public void ClearSelection() => Table?.ClearSelection();

        #endregion

        /// <summary>The visible columns (caption row first) and data rows as text, for export and preview.</summary>
        internal List<string[]> Cells()
        {
            var columns = Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
            var rows = new List<string[]> { columns.Select(c => c.Caption).ToArray() };
            for (int h = 0; h < DataRowCount; h++) rows.Add(columns.Select(c => DisplayText(c, GetRowCellValue(h, c))).ToArray());
            return rows;
        }

        public void ShowPrintPreview()
        {
            using (var form = new Form { Text = ViewCaption != "" ? ViewCaption : "Vista previa", Width = 800, Height = 600 })
            {
                var text = string.Join(Environment.NewLine, Cells().Select(r => string.Join(" | ", r)));
                form.Controls.Add(new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, WordWrap = false, Text = text });
                form.ShowDialog();
            }
        }
    }
}
