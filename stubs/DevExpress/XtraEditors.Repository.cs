// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraEditors.Repository, .Controls and .Mask, written
// from this project's callers only. A repository item holds an editor's settings and raises the events of every editor
// made from it (CreateEditor). Appearance settings are accepted and ignored.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, OK, Plus, Minus, Redo, Undo, Delete, Search, Clear, Separator, Ellipsis, Combo, DropDown, SpinUp, SpinDown, SpinRight, SpinLeft }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum CheckStyles { Standard, Radio, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16, UserDefined, Custom }
    public enum EditValueChangedFiringMode { Default, Buffered }

    /// <summary>A button of a button editor.</summary>
    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; }
    }

    public class EditorButtonCollection : List<EditorButton>
    {
        readonly Action changed;
        internal EditorButtonCollection(Action changed) { this.changed = changed; }
        public new void AddRange(IEnumerable<EditorButton> buttons) { base.AddRange(buttons); changed(); }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }

    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class OpenLinkEventArgs : EventArgs
    {
        public OpenLinkEventArgs(object editValue) { EditValue = editValue; }
        public object EditValue { get; set; }
        public bool Handled { get; set; }
    }

    public delegate void OpenLinkEventHandler(object sender, OpenLinkEventArgs e);

    public class ItemCheckEventArgs : EventArgs
    {
        public ItemCheckEventArgs(int index, CheckState state) { Index = index; State = state; }
        public int Index { get; }
        public CheckState State { get; }
    }

    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);

    public class RadioGroupItem
    {
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; }
        public string Description { get; }
    }

    public class RadioGroupItemCollection : List<RadioGroupItem>
    {
        readonly Action changed;
        internal RadioGroupItemCollection(Action changed) { this.changed = changed; }
        public new void AddRange(IEnumerable<RadioGroupItem> items) { base.AddRange(items); changed(); }
    }

    public class ComboBoxItemCollection : List<object>
    {
        readonly Action changed;
        internal ComboBoxItemCollection(Action changed) { this.changed = changed; }
        public new void Add(object item) { base.Add(item); changed(); }
        public new void AddRange(IEnumerable<object> items) { base.AddRange(items); changed(); }
        public new void Clear() { base.Clear(); changed(); }
        /// <summary>
        /// Both calls do nothing here, so each Add, AddRange or Clear between them still raises the
        /// change at once. In DevExpress, BeginUpdate holds change notifications until the matching
        /// EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { }
    }

    public class CheckedListBoxItem
    {
        public CheckedListBoxItem(object value) { Value = value; }
        public object Value { get; }
        public CheckState CheckState { get; set; }
    }

    public class CheckedListBoxItemCollection : List<CheckedListBoxItem>
    {
        public CheckedListBoxItem Add(object value) { var item = new CheckedListBoxItem(value); base.Add(item); return item; }
    }

    public class LookUpColumnInfo
    {
        /// <summary>
        /// The field name and caption are dropped here, so a look-up gets no columns from them. In
        /// DevExpress each LookUpColumnInfo keeps its FieldName and Caption and becomes a column of
        /// the drop-down list.
        /// </summary>
        public LookUpColumnInfo(string fieldName, string caption) { }
    }

    public class LookUpColumnInfoCollection : List<LookUpColumnInfo> { }
}

namespace DevExpress.XtraEditors.Mask
{
    /// <summary>Input masks: accepted and ignored.</summary>
    public class MaskProperties
    {
        public string EditMask { get; set; } = "";
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public enum ExportMode { Default, Value, DisplayText }

    /// <summary>Settings of an editor; also the editor kind that a grid column or bar item uses.</summary>
    [DesignTimeVisible(false), ToolboxItem(false)]
    public abstract class RepositoryItem : Component, ISupportInitialize
    {
        bool readOnly;

        internal event Action Changed;
        protected void OnChanged() => Changed?.Invoke();

        public event EventHandler EditValueChanged;
        internal void RaiseEditValueChanged(object editor) => EditValueChanged?.Invoke(editor, EventArgs.Empty);

        public string Name { get; set; } = "";
        public bool AutoHeight { get; set; } = true;
        public bool ReadOnly { get => readOnly; set { readOnly = value; OnChanged(); } }
        public string NullText { get; set; } = "";
        public bool AllowFocused { get; set; } = true;
        public bool AllowNullInput { get; set; } = true;
        public ExportMode ExportMode { get; set; }
        public EditValueChangedFiringMode EditValueChangedFiringMode { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public AppearanceObject Appearance { get; } = new AppearanceObject();

        /// <summary>Makes an editor that uses these settings (and raises this item's events).</summary>
        internal BaseEdit CreateEditor()
        {
            var editor = NewEditor();
            editor.UseProperties(this);
            return editor;
        }

        internal abstract BaseEdit NewEditor();

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { OnChanged(); }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        int maxLength;
        CharacterCasing casing;

        public int MaxLength { get => maxLength; set { maxLength = value; OnChanged(); } }
        public CharacterCasing CharacterCasing { get => casing; set { casing = value; OnChanged(); } }
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
        public bool ValidateOnEnterKey { get; set; }
        public bool NullValuePromptShowForEmptyValue { get; set; }
        internal override BaseEdit NewEditor() => new TextEdit();
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        TextEditStyles style;

        public RepositoryItemButtonEdit() { Buttons = new EditorButtonCollection(OnChanged); }

        public event ButtonPressedEventHandler ButtonClick;
        internal void RaiseButtonClick(object editor, ButtonPressedEventArgs e) => ButtonClick?.Invoke(editor, e);

        public EditorButtonCollection Buttons { get; }
        public TextEditStyles TextEditStyle { get => style; set { style = value; OnChanged(); } }
        internal override BaseEdit NewEditor() => new ButtonEdit();
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public RepositoryItemComboBox() { Items = new ComboBoxItemCollection(OnChanged); }
        public ComboBoxItemCollection Items { get; }
        public int DropDownRows { get; set; } = 7;
        internal override BaseEdit NewEditor() => new ComboBoxEdit();
    }

    public class RepositoryItemCheckedComboBoxEdit : RepositoryItemButtonEdit
    {
        public CheckedListBoxItemCollection Items { get; } = new CheckedListBoxItemCollection();
        public bool AllowMultiSelect { get; set; }
        internal override BaseEdit NewEditor() => new CheckedComboBoxEdit();
    }

    /// <summary>Settings of a look-up: the rows of DataSource, shown by DisplayMember and valued by ValueMember.</summary>
    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        object dataSource;
        string displayMember = "", valueMember = "";

        public object DataSource { get => dataSource; set { dataSource = value; OnChanged(); } }
        public string DisplayMember { get => displayMember; set { displayMember = value ?? ""; OnChanged(); } }
        public string ValueMember { get => valueMember; set { valueMember = value ?? ""; OnChanged(); } }
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();
        internal override BaseEdit NewEditor() => new LookUpEdit();

        IList Rows
        {
            get
            {
                var source = dataSource is DataSet ds && ds.Tables.Count > 0 ? ds.Tables[0] : dataSource;
                return source is IListSource ls ? ls.GetList() : source as IList ?? (source as IEnumerable)?.Cast<object>().ToList();
            }
        }

        internal int RowCount => Rows?.Count ?? 0;

        internal object FieldOf(int index, string field)
        {
            var row = index >= 0 && index < RowCount ? Rows[index] : null;
            if (row == null || field == "") return row;
            return TypeDescriptor.GetProperties(row).Find(field, true)?.GetValue(row);
        }

        internal object ValueOf(int index) => FieldOf(index, valueMember);
        internal object DisplayOf(int index) => FieldOf(index, displayMember != "" ? displayMember : valueMember);

        internal int IndexOfValue(object value)
        {
            if (value == null || value == DBNull.Value) return -1;
            for (int i = 0; i < RowCount; i++)
            {
                var v = ValueOf(i);
                if (Equals(v, value) || v != null && Convert.ToString(v) == Convert.ToString(value)) return i;
            }
            return -1;
        }

        internal string GetDisplayText(object value)
        {
            int i = IndexOfValue(value);
            return i >= 0 ? Convert.ToString(DisplayOf(i)) : value == null || value == DBNull.Value ? NullText : Convert.ToString(value);
        }
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        decimal min, max;
        bool isFloat = true;
        public decimal MinValue { get => min; set { min = value; OnChanged(); } }
        public decimal MaxValue { get => max; set { max = value; OnChanged(); } }
        public bool IsFloatValue { get => isFloat; set { isFloat = value; OnChanged(); } }
        internal override BaseEdit NewEditor() => new SpinEdit();
    }

    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit
    {
        internal override BaseEdit NewEditor() => new TimeEdit();
    }

    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();
        internal override BaseEdit NewEditor() => new DateEdit();
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        bool wordWrap = true, acceptsReturn = true;
        ScrollBars scrollBars = ScrollBars.Both;
        public bool WordWrap { get => wordWrap; set { wordWrap = value; OnChanged(); } }
        public bool AcceptsReturn { get => acceptsReturn; set { acceptsReturn = value; OnChanged(); } }
        public ScrollBars ScrollBars { get => scrollBars; set { scrollBars = value; OnChanged(); } }
        internal override BaseEdit NewEditor() => new MemoEdit();
    }

    /// <summary>Settings of a check box: its caption; pictures and check styles are ignored.</summary>
    public class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption = "";

        /// <summary>Raised (by the check editor, as sender) when an editor made from this item is checked or unchecked.</summary>
        public event EventHandler CheckedChanged;
        internal void RaiseCheckedChanged(object editor) => CheckedChanged?.Invoke(editor, EventArgs.Empty);

        public string Caption { get => caption; set { caption = value ?? ""; OnChanged(); } }
        public string DisplayValueUnchecked { get; set; }
        public CheckStyles CheckStyle { get; set; }
        public Image PictureChecked { get; set; }
        public Image PictureUnchecked { get; set; }
        public Image PictureGrayed { get; set; }
        internal override BaseEdit NewEditor() => new CheckEdit();
    }

    public class RepositoryItemRadioGroup : RepositoryItem
    {
        public RepositoryItemRadioGroup() { Items = new RadioGroupItemCollection(OnChanged); }
        public RadioGroupItemCollection Items { get; }
        internal override BaseEdit NewEditor() => new RadioGroup();
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        internal override BaseEdit NewEditor() => new PictureEdit();
    }

    public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit
    {
        public event OpenLinkEventHandler OpenLink;
        internal void RaiseOpenLink(object editor, OpenLinkEventArgs e) => OpenLink?.Invoke(editor, e);
        public bool SingleClick { get; set; }
        internal override BaseEdit NewEditor() => new HyperLinkEdit();
    }

    public class RepositoryItemProgressBar : RepositoryItem
    {
        int maximum = 100;

        public int Maximum { get => maximum; set { maximum = value; OnChanged(); } }
        internal override BaseEdit NewEditor() => new ProgressBarControl();
    }

    public class RepositoryItemPopupContainerEdit : RepositoryItemButtonEdit
    {
        /// <summary>
        /// With no NewEditor of its own, CreateEditor gives a plain ButtonEdit for this item.
        /// DevExpress makes a PopupContainerEdit, which drops PopupControl down.
        /// </summary>
        public PopupContainerControl PopupControl { get; set; }
    }

    /// <summary>The repository items of a grid, bar manager or ribbon.</summary>
    public class RepositoryItemCollection : List<RepositoryItem>
    {
        /// <summary>Adds a new repository item of the named editor kind ("CheckEdit", "TextEdit", ...).</summary>
        public RepositoryItem Add(string editorName)
        {
            var item = (RepositoryItem)Activator.CreateInstance(typeof(RepositoryItem).Assembly.GetType("DevExpress.XtraEditors.Repository.RepositoryItem" + editorName, true));
            Add(item);
            return item;
        }
    }
}
