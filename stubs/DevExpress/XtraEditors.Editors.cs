// Stand-in for DevExpress WinForms (not served here): the DevExpress.XtraEditors editors, written from this project's
// callers only. Each editor wraps a System.Windows.Forms control and keeps EditValue, Text and its Properties for real;
// an editor made from a repository item (CreateEditor) shares that item, so the item's events fire for it too.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>Base of the editors: a control holding one inner control, an EditValue and a repository item.</summary>
    public abstract class BaseEdit : Control, System.ComponentModel.ISupportInitialize
    {
        object editValue;
        RepositoryItem properties;
        protected bool Showing;

        protected BaseEdit() { Size = new Size(100, 20); }

        public event EventHandler EditValueChanged;

        /// <summary>
        /// MenuManager, StyleController, SuperTip, ToolTip and AllowHtmlTextInToolTip are only
        /// stored in this stub and nothing here reads them, whereas DevExpress uses them for the
        /// editor's context menu, its shared appearance and its tooltips.
        /// </summary>
        public object MenuManager { get; set; }
        public IStyleController StyleController { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public string ToolTip { get; set; }
        public bool AllowHtmlTextInToolTip { get; set; }

        internal RepositoryItem PropertiesCore
        {
            get
            {
                if (properties == null) UseProperties(CreateProperties());
                return properties;
            }
        }

        internal void UseProperties(RepositoryItem item)
        {
            if (properties != null) properties.Changed -= PropertiesChanged;
            properties = item;
            item.Changed += PropertiesChanged;
            PropertiesChanged();
        }

        void PropertiesChanged() { if (!IsDisposed) ApplyProperties(); }

        protected abstract RepositoryItem CreateProperties();
        protected virtual void ApplyProperties() { }

        public virtual object EditValue
        {
            get => editValue;
            set => SetEditValue(value, false);
        }

        /// <summary>Sets EditValue (fromControl: the inner control already shows it) and raises EditValueChanged.</summary>
        protected void SetEditValue(object value, bool fromControl)
        {
            if (Equals(editValue, value)) return;
            editValue = value;
            if (!fromControl) ShowValue();
            OnEditValueChanged();
        }

        protected virtual void OnEditValueChanged()
        {
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            PropertiesCore.RaiseEditValueChanged(this);
        }

        /// <summary>Shows EditValue in the inner control.</summary>
        protected virtual void ShowValue() { }

        protected virtual string DisplayText => PropertiesCore.DisplayFormat.GetDisplayText(editValue);

        public override string Text
        {
            get => DisplayText;
            set => EditValue = value;
        }

        protected T Add<T>(T inner) where T : Control
        {
            inner.Dock = DockStyle.Fill;
            inner.Enter += (s, e) => OnEnter(e);
            inner.KeyUp += (s, e) => OnKeyUp(e);
            inner.KeyDown += (s, e) => OnKeyDown(e);
            inner.DoubleClick += (s, e) => OnDoubleClick(e);
            Controls.Add(inner);
            return inner;
        }

        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { ShowValue(); }
    }

    /// <summary>A one-line text box; EditValue is its text.</summary>
    public class TextEdit : BaseEdit
    {
        protected readonly TextBox Box;

        public TextEdit()
        {
            Box = Add(new TextBox());
            Box.TextChanged += (s, e) => { if (!Showing) SetEditValue(Box.Text, true); OnTextChanged(e); };
        }

        public RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemTextEdit();

        protected override void ApplyProperties()
        {
            var p = Properties;
            // In DevExpress a MaxLength of 0 means no limit on length, while this stub then falls
            // back to the TextBox default, so text is cut off at 32767 characters.
            Box.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            Box.CharacterCasing = p.CharacterCasing;
            Box.ReadOnly = p.ReadOnly || p is RepositoryItemButtonEdit b && b.TextEditStyle != TextEditStyles.Standard;
        }

        protected override void ShowValue()
        {
            Showing = true;
            Box.Text = DisplayText;
            Showing = false;
        }
    }

    /// <summary>A text box with buttons beside it; a button raises ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        readonly FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, WrapContents = false };

        public ButtonEdit() { Controls.Add(buttons); }

        public event ButtonPressedEventHandler ButtonClick;

        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemButtonEdit();

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (buttons == null) return;
            foreach (Control c in buttons.Controls.Cast<Control>().ToArray()) c.Dispose();
            foreach (var b in Properties.Buttons)
            {
                var button = new Button { Text = b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown ? "▼" : "…", Width = 24, Height = 20, Margin = Padding.Empty };
                button.Click += (s, e) => PerformClick(b);
                buttons.Controls.Add(button);
            }
        }

        internal void PerformClick(EditorButton button)
        {
            var e = new ButtonPressedEventArgs(button);
            ButtonClick?.Invoke(this, e);
            Properties.RaiseButtonClick(this, e);
        }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit()
        {
            Box.Multiline = true;
            Size = new Size(100, 96);
        }

        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemMemoEdit();

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            Box.WordWrap = Properties.WordWrap;
            Box.ScrollBars = Properties.ScrollBars;
            Box.AcceptsReturn = Properties.AcceptsReturn;
        }
    }

    /// <summary>A number editor; Value is EditValue as a Decimal.</summary>
    public class SpinEdit : BaseEdit
    {
        readonly NumericUpDown box;

        public SpinEdit()
        {
            box = Add(new NumericUpDown { Minimum = decimal.MinValue, Maximum = decimal.MaxValue });
            box.ValueChanged += (s, e) => { if (!Showing) SetEditValue(box.Value, true); };
            EditValue = 0m;
        }

        public RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemSpinEdit();

        protected override void ApplyProperties()
        {
            if (box == null) return;
            var p = Properties;
            bool limited = p.MinValue != 0 || p.MaxValue != 0;
            box.Minimum = limited ? p.MinValue : decimal.MinValue;
            box.Maximum = limited ? p.MaxValue : decimal.MaxValue;
            box.DecimalPlaces = p.IsFloatValue ? 2 : 0;
            box.ReadOnly = p.ReadOnly;
        }

        public decimal Value
        {
            get => EditValue == null || EditValue == DBNull.Value ? 0m : Convert.ToDecimal(EditValue);
            set => EditValue = value;
        }

        protected override void ShowValue()
        {
            Showing = true;
            box.Value = Math.Min(box.Maximum, Math.Max(box.Minimum, Value));
            Showing = false;
        }
    }

    /// <summary>A date editor; EditValue is a DateTime.</summary>
    public class DateEdit : BaseEdit
    {
        protected readonly DateTimePicker Picker;

        public DateEdit()
        {
            Picker = Add(new DateTimePicker { Format = DateTimePickerFormat.Short });
            Picker.ValueChanged += (s, e) => { if (!Showing) SetEditValue(Picker.Value, true); };
        }

        public RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemDateEdit();

        protected override void ShowValue()
        {
            Showing = true;
            // A null EditValue, or a date outside the picker's range, leaves the picker showing
            // its previous date in this stub, whereas a DevExpress DateEdit shows empty text for a
            // null value.
            if (EditValue is DateTime d && d >= Picker.MinDate && d <= Picker.MaxDate) Picker.Value = d;
            Showing = false;
        }
    }

    /// <summary>A time editor; Time is EditValue as a DateTime.</summary>
    public class TimeEdit : DateEdit
    {
        public TimeEdit()
        {
            Picker.Format = DateTimePickerFormat.Time;
            Picker.ShowUpDown = true;
        }

        public new RepositoryItemTimeEdit Properties => (RepositoryItemTimeEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemTimeEdit();

        public DateTime Time
        {
            get => EditValue is DateTime d ? d : DateTime.MinValue;
            set => EditValue = value;
        }
    }

    /// <summary>A check box; EditValue is True or False.</summary>
    public class CheckEdit : BaseEdit
    {
        readonly CheckBox box;

        public CheckEdit()
        {
            box = Add(new CheckBox());
            box.CheckedChanged += (s, e) => { if (!Showing) SetEditValue(box.Checked, true); };
            EditValue = false;
        }

        public RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemCheckEdit();
        protected override void ApplyProperties() { if (box != null) box.Text = Properties.Caption; }

        public bool Checked
        {
            get => EditValue is bool b && b;
            set => EditValue = value;
        }

        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            Properties.RaiseCheckedChanged(this);
        }

        protected override void ShowValue()
        {
            Showing = true;
            box.Checked = Checked;
            Showing = false;
        }
    }

    /// <summary>A drop-down list of Properties.Items; EditValue is the chosen item (or the typed text).</summary>
    public class ComboBoxEdit : BaseEdit
    {
        readonly ComboBox box;

        public ComboBoxEdit()
        {
            box = Add(new ComboBox());
            box.SelectedIndexChanged += (s, e) => { if (!Showing) SetEditValue(box.SelectedItem, true); };
            box.TextChanged += (s, e) => { if (!Showing && box.SelectedIndex < 0 && box.DropDownStyle != ComboBoxStyle.DropDownList) SetEditValue(box.Text, true); };
        }

        public event EventHandler SelectedIndexChanged;

        public RepositoryItemComboBox Properties => (RepositoryItemComboBox)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemComboBox();

        protected override void ApplyProperties()
        {
            if (box == null) return;
            Showing = true;
            box.DropDownStyle = Properties.TextEditStyle == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            box.Items.Clear();
            box.Items.AddRange(Properties.Items.Cast<object>().ToArray());
            Showing = false;
            ShowValue();
        }

        public int SelectedIndex
        {
            get => Properties.Items.IndexOf(EditValue);
            set => EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null;
        }

        public object SelectedItem => SelectedIndex >= 0 ? EditValue : null;
        public string SelectedText { get => box.SelectedText; set => box.SelectedText = value; }

        /// <summary>
        /// This stub raises SelectedIndexChanged after every EditValue change, typed text included,
        /// whereas DevExpress raises it only when the index of the selected item changes.
        /// </summary>
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void ShowValue()
        {
            Showing = true;
            int i = EditValue == null ? -1 : box.Items.IndexOf(EditValue);
            box.SelectedIndex = i;
            if (i < 0 && box.DropDownStyle != ComboBoxStyle.DropDownList) box.Text = DisplayText;
            Showing = false;
        }
    }

    /// <summary>Check boxes that drop down; EditValue and Text are the checked values joined by ", ".</summary>
    public class CheckedComboBoxEdit : BaseEdit
    {
        readonly TextBox box;
        readonly CheckedListBox list = new CheckedListBox { CheckOnClick = true, BorderStyle = BorderStyle.None };
        readonly ToolStripDropDown dropDown = new ToolStripDropDown();

        public CheckedComboBoxEdit()
        {
            var open = new Button { Text = "▼", Dock = DockStyle.Right, Width = 22 };
            box = Add(new TextBox { ReadOnly = true });
            Controls.Add(open);
            dropDown.Items.Add(new ToolStripControlHost(list) { AutoSize = false, Size = new Size(200, 150) });
            open.Click += (s, e) =>
            {
                ShowValue(); // ticks the items the value names, which may have been added after it
                list.Items.Clear();
                foreach (var item in Properties.Items) list.Items.Add(item.Value, item.CheckState == CheckState.Checked);
                dropDown.Show(this, new Point(0, Height));
            };
            list.ItemCheck += (s, e) => Properties.Items[e.Index].CheckState = e.NewValue;
            dropDown.Closed += (s, e) => EditValue = string.Join(", ",
                Properties.Items.Where(i => i.CheckState == CheckState.Checked).Select(i => Convert.ToString(i.Value)));
        }

        public RepositoryItemCheckedComboBoxEdit Properties => (RepositoryItemCheckedComboBoxEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemCheckedComboBoxEdit();

        protected override void ShowValue()
        {
            var values = Convert.ToString(EditValue).Split(',').Select(v => v.Trim()).ToList();
            foreach (var item in Properties.Items)
                item.CheckState = values.Contains(Convert.ToString(item.Value)) ? CheckState.Checked : CheckState.Unchecked;
            box.Text = DisplayText;
        }
    }

    /// <summary>
    /// A drop-down list of the rows of Properties.DataSource: it shows their DisplayMember and EditValue is the
    /// ValueMember of the chosen row.
    /// </summary>
    public class LookUpEdit : BaseEdit
    {
        readonly ComboBox box;

        public LookUpEdit()
        {
            // The list here shows only the DisplayMember text of each row in a plain combo box,
            // unlike DevExpress, whose LookUpEdit drops down a grid that can show several columns
            // of each row.
            box = Add(new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList });
            box.SelectedIndexChanged += (s, e) => { if (!Showing) SetEditValue(box.SelectedIndex < 0 ? null : Properties.ValueOf(box.SelectedIndex), true); };
        }

        public RepositoryItemLookUpEdit Properties => (RepositoryItemLookUpEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemLookUpEdit();

        protected override void ApplyProperties()
        {
            if (box == null) return;
            Showing = true;
            box.Items.Clear();
            for (int i = 0; i < Properties.RowCount; i++) box.Items.Add(Convert.ToString(Properties.DisplayOf(i)));
            Showing = false;
            ShowValue();
        }

        protected override string DisplayText => Properties.GetDisplayText(EditValue);

        protected override void ShowValue()
        {
            Showing = true;
            box.SelectedIndex = Math.Min(Properties.IndexOfValue(EditValue), box.Items.Count - 1);
            Showing = false;
        }
    }

    /// <summary>Radio buttons for Properties.Items; SelectedIndex is the checked one and EditValue its Value.</summary>
    public class RadioGroup : BaseEdit
    {
        readonly FlowLayoutPanel panel;
        int selectedIndex = -1;
        bool fromIndex;

        public RadioGroup()
        {
            panel = Add(new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown });
            Size = new Size(100, 96);
        }

        public RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemRadioGroup();

        protected override void ApplyProperties()
        {
            if (panel == null) return;
            foreach (Control c in panel.Controls.Cast<Control>().ToArray()) c.Dispose();
            foreach (var item in Properties.Items)
            {
                var button = new RadioButton { Text = item.Description, AutoSize = true };
                button.CheckedChanged += (s, e) => { if (!Showing && button.Checked) SelectedIndex = Properties.Items.IndexOf(item); };
                panel.Controls.Add(button);
            }
            ShowValue();
        }

        public int SelectedIndex
        {
            get => selectedIndex;
            set
            {
                if (value == selectedIndex) return;
                selectedIndex = value;
                fromIndex = true;
                EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value].Value : null;
                fromIndex = false;
                ShowValue();
            }
        }

        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            if (!fromIndex) SelectedIndex = Properties.Items.FindIndex(i => Equals(i.Value, EditValue));
        }

        protected override void ShowValue()
        {
            Showing = true;
            for (int i = 0; i < panel.Controls.Count; i++) ((RadioButton)panel.Controls[i]).Checked = i == selectedIndex;
            Showing = false;
        }
    }

    /// <summary>A picture; EditValue is an Image or the bytes of one.</summary>
    public class PictureEdit : BaseEdit
    {
        readonly PictureBox box;

        /// <summary>
        /// The picture box here has no context menu, unlike DevExpress, whose PictureEdit offers
        /// commands to load, save, cut, copy and paste the image by default.
        /// </summary>
        public PictureEdit() { box = Add(new PictureBox { SizeMode = PictureBoxSizeMode.Zoom }); }

        public RepositoryItemPictureEdit Properties => (RepositoryItemPictureEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemPictureEdit();

        protected override void ShowValue() =>
            box.Image = EditValue as Image ?? (EditValue is byte[] b && b.Length > 0 ? Image.FromStream(new System.IO.MemoryStream(b)) : null);
    }

    /// <summary>A link; clicking it raises OpenLink and, unless handled, starts the link.</summary>
    public class HyperLinkEdit : BaseEdit
    {
        readonly LinkLabel link;

        public HyperLinkEdit()
        {
            link = Add(new LinkLabel());
            link.LinkClicked += (s, e) => Open();
        }

        public RepositoryItemHyperLinkEdit Properties => (RepositoryItemHyperLinkEdit)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemHyperLinkEdit();

        internal void Open()
        {
            var e = new OpenLinkEventArgs(EditValue);
            Properties.RaiseOpenLink(this, e);
            if (!e.Handled && !string.IsNullOrEmpty(Convert.ToString(e.EditValue))) System.Diagnostics.Process.Start(Convert.ToString(e.EditValue));
        }

        protected override void ShowValue() => link.Text = DisplayText;
    }

    /// <summary>A progress bar; EditValue is its position.</summary>
    public class ProgressBarControl : BaseEdit
    {
        readonly ProgressBar bar;

        public ProgressBarControl() { bar = Add(new ProgressBar()); }

        public RepositoryItemProgressBar Properties => (RepositoryItemProgressBar)PropertiesCore;
        protected override RepositoryItem CreateProperties() => new RepositoryItemProgressBar();

        protected override void ApplyProperties()
        {
            if (bar == null) return;
            bar.Maximum = Properties.Maximum;
            ShowValue();
        }

        protected override void ShowValue()
        {
            int position = EditValue == null || EditValue == DBNull.Value ? 0 : Convert.ToInt32(EditValue);
            bar.Value = Math.Min(bar.Maximum, Math.Max(bar.Minimum, position));
        }
    }

    /// <summary>A list box; Items and SelectedItem are the inner ListBox's.</summary>
    public class ListBoxControl : Control, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        readonly ListBox box = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };

        public ListBoxControl()
        {
            Controls.Add(box);
            box.DoubleClick += (s, e) => OnDoubleClick(e);
        }

        public ListBox.ObjectCollection Items => box.Items;
        public object SelectedItem { get => box.SelectedItem; set => box.SelectedItem = value; }
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel();
    }

    /// <summary>A list of check boxes for Items; checking one updates its item, then raises ItemCheck.</summary>
    public class CheckedListBoxControl : Control
    {
        protected readonly CheckedListBox Box = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };

        public CheckedListBoxControl()
        {
            Controls.Add(Box);
            Box.ItemCheck += (s, e) =>
            {
                Items[e.Index].CheckState = e.NewValue;
                ItemCheck?.Invoke(this, new Controls.ItemCheckEventArgs(e.Index, e.NewValue));
            };
        }

        public event Controls.ItemCheckEventHandler ItemCheck;
        /// <summary>
        /// Entries added to Items appear in the inner list only when a subclass calls ShowItems,
        /// unlike DevExpress, where the control shows changes to its Items collection at once.
        /// </summary>
        public CheckedListBoxItemCollection Items { get; } = new CheckedListBoxItemCollection();

        protected void ShowItems()
        {
            Box.Items.Clear();
            foreach (var item in Items) Box.Items.Add(item.Value, item.CheckState == CheckState.Checked);
        }
    }
}
