// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraBars, written from this project's callers only.
// Bars, ribbon groups and menus show their item links as ToolStrip items: each shown link is a real ToolStripItem
// (Tag = the BarItem, Name = the item's Name) whose click raises the item's ItemClick; Caption, Enabled and
// Visibility changes show at once. Layout-only properties are accepted and ignored.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime, OnlyInForm }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarItemLinkAlignment { Default, Left, Right }
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    public enum BarStaticItemSize { None, Content, Spring }
    [Flags] public enum BarCanDockStyle { Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }
    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, Glyph = 2, PaintStyle = 4, Width = 8 }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarManagerCategory
    {
        public BarManagerCategory(string name, Guid guid) { Name = name; Guid = guid; }
        public string Name { get; }
        public Guid Guid { get; }
    }

    public class BarManagerCategoryCollection : List<BarManagerCategory> { }

    public class BarItemAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
    }

    public class BarItemImageOptions
    {
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
        public int DisabledLargeImageIndex { get; set; } = -1;
    }

    /// <summary>Something that shows item links (a bar, a ribbon page group or status bar, a menu).</summary>
    interface IBarLinksOwner
    {
        void LinksChanged();
    }

    /// <summary>One place where an item shows, with the caption, group start and width the link may set.</summary>
    public class BarItemLink
    {
        internal BarItemLink(BarItem item) { Item = item; item.Links.Add(this); }
        internal static BarItemLink For(BarItem item) => item is BarButtonItem ? new BarButtonItemLink(item) : new BarItemLink(item);

        public BarItem Item { get; }
        public bool Visible { get; set; } = true;
        internal bool BeginGroup;
        internal int Width;
        internal string OwnCaption;
        public string Caption => OwnCaption ?? Item.Caption;
    }

    public class BarButtonItemLink : BarItemLink
    {
        internal BarButtonItemLink(BarItem item) : base(item) { }
    }

    public class BarItemLinkCollection : Collection<BarItemLink>
    {
        readonly IBarLinksOwner owner;
        internal BarItemLinkCollection(IBarLinksOwner owner) { this.owner = owner; }

        public BarItemLink Add(BarItem item)
        {
            var link = BarItemLink.For(item);
            Add(link);
            return link;
        }

        protected override void InsertItem(int index, BarItemLink item) { base.InsertItem(index, item); owner?.LinksChanged(); }
    }

    /// <summary>How the designer stores a link; each one added becomes a link of its owner.</summary>
    public class LinkPersistInfo
    {
        internal readonly BarItemLink Link;

        public LinkPersistInfo(BarItem item) : this(item, false) { }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Link = BarItemLink.For(item); Link.BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption) : this(item, false)
        {
            // Of the userDefines flags, only Caption is honoured. The Width given to the longer
            // overloads is stored on the link even without the Width flag.
            if ((userDefines & BarLinkUserDefines.Caption) != 0) Link.OwnCaption = caption;
        }
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width)
            : this(userDefines, item, caption)
        {
            Link.BeginGroup = beginGroup;
            Link.Visible = visible;
            Link.Width = width;
        }
        /// <summary>
        /// The glyph and paint style passed here are dropped, as is mostRecentlyUsed. DevExpress
        /// applies a link's own glyph and paint style when userDefines includes Glyph or
        /// PaintStyle.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width, Image glyph, BarItemPaintStyle paintStyle)
            : this(userDefines, item, caption, beginGroup, visible, mostRecentlyUsed, width) { }
    }

    public class LinksInfo
    {
        readonly BarItemLinkCollection links;
        internal LinksInfo(BarItemLinkCollection links) { this.links = links; }
        public void AddRange(LinkPersistInfo[] infos) { foreach (var info in infos) links.Add(info.Link); }
    }

    /// <summary>A command shown on bars, ribbons and menus. PerformClick raises ItemClick as a click does.</summary>
    [DesignTimeVisible(false), ToolboxItem(false)]
    public abstract class BarItem : Component
    {
        readonly List<KeyValuePair<BarItemLink, ToolStripItem>> shown = new List<KeyValuePair<BarItemLink, ToolStripItem>>();
        string caption = "";
        bool enabled = true;
        BarItemVisibility visibility;
        SuperToolTip superTip;

        public event ItemClickEventHandler ItemClick;

        public string Name { get; set; } = "";
        /// <summary>The places where the item shows, each with its caption.</summary>
        public BarItemLinkCollection Links { get; } = new BarItemLinkCollection(null);
        public int Id { get; set; }
        public Guid CategoryGuid { get; set; }
        public string Description { get; set; }
        public object Tag { get; set; }
        public Image Glyph { get; set; }
        public Image LargeGlyph { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int LargeImageIndex { get; set; } = -1;
        public int ImageIndexDisabled { get; set; } = -1;
        public BarItemImageOptions ImageOptions { get; } = new BarItemImageOptions();
        public BarItemAppearances ItemAppearance { get; } = new BarItemAppearances();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BarItemPaintStyle PaintStyle { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public Ribbon.RibbonItemStyles RibbonStyle { get; set; }
        public int Width { get; set; }

        public string Caption { get => caption; set { caption = value ?? ""; Refresh(); } }
        public bool Enabled { get => enabled; set { enabled = value; Refresh(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; Refresh(); } }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; Refresh(); } }

        public void PerformClick() => OnClick(null);

        internal void OnClick(BarItemLink link)
        {
            if (Enabled) ItemClick?.Invoke(this, new ItemClickEventArgs(this, link));
        }

        void Refresh()
        {
            foreach (var p in shown) Update(p.Key, p.Value);
        }

        protected virtual void Update(BarItemLink link, ToolStripItem ui)
        {
            ui.Text = link.Caption.Replace("&&", "&");
            ui.Enabled = Enabled;
            ui.Available = link.Visible && Visibility != BarItemVisibility.Never && Visibility != BarItemVisibility.OnlyInCustomizing;
            ui.ToolTipText = superTip?.ToString();
        }

        /// <summary>Makes the control that shows this item through a link; inMenu for drop-down menus.</summary>
        internal ToolStripItem Show(BarItemLink link, bool inMenu, ImageCollection images, ImageCollection largeImages)
        {
            var ui = Create(link, inMenu, images, largeImages);
            ui.Tag = this;
            ui.Name = Name;
            if (!inMenu && Alignment == BarItemLinkAlignment.Right) ui.Alignment = ToolStripItemAlignment.Right;
            int largeIndex = LargeImageIndex >= 0 ? LargeImageIndex : ImageOptions.LargeImageIndex;
            int smallIndex = ImageIndex >= 0 ? ImageIndex : ImageOptions.ImageIndex;
            var image = (inMenu ? null : LargeGlyph ?? ImageCollection.Get(largeImages, largeIndex)) ?? Glyph ?? ImageCollection.Get(images, smallIndex);
            if (image != null && !(ui is ToolStripControlHost)) ui.Image = image;
            if (!inMenu && largeIndex >= 0) ui.TextImageRelation = TextImageRelation.ImageAboveText;
            shown.Add(new KeyValuePair<BarItemLink, ToolStripItem>(link, ui));
            ui.Disposed += (s, e) => shown.RemoveAll(p => p.Value == ui);
            Update(link, ui);
            return ui;
        }

        protected virtual ToolStripItem Create(BarItemLink link, bool inMenu, ImageCollection images, ImageCollection largeImages)
        {
            ToolStripItem ui = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            ui.Click += (s, e) => OnClick(link);
            return ui;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) foreach (var p in shown.ToArray()) p.Value.Dispose();
            base.Dispose(disposing);
        }
    }

    public class BarButtonItem : BarItem { }

    public class BarLargeButtonItem : BarButtonItem
    {
        public bool ShowCaptionOnBar { get; set; } = true;
    }

    /// <summary>A caption shown on a bar.</summary>
    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
        public BarStaticItemSize AutoSize { get; set; } = BarStaticItemSize.Content;

        /// <summary>
        /// No Click handler is attached, so clicking the label raises no ItemClick in this stub,
        /// though PerformClick still does. In DevExpress, a static item raises ItemClick when
        /// clicked.
        /// </summary>
        protected override ToolStripItem Create(BarItemLink link, bool inMenu, ImageCollection images, ImageCollection largeImages) =>
            new ToolStripStatusLabel { Spring = AutoSize == BarStaticItemSize.Spring, TextAlign = ContentAlignment.MiddleLeft };
    }

    /// <summary>A sub-menu: its links show as a drop-down.</summary>
    public class BarSubItem : BarItem, IBarLinksOwner
    {
        readonly BarItemLinkCollection links;

        public BarSubItem()
        {
            links = new BarItemLinkCollection(this);
            LinksPersistInfo = new LinksInfo(links);
        }

        public LinksInfo LinksPersistInfo { get; }

        /// <summary>
        /// Links added to a sub-menu after it has been shown do not reach drop-downs that already
        /// exist; they appear only in controls created later. DevExpress updates the open sub-menu.
        /// </summary>
        void IBarLinksOwner.LinksChanged() { }

        protected override ToolStripItem Create(BarItemLink link, bool inMenu, ImageCollection images, ImageCollection largeImages)
        {
            ToolStripDropDownItem ui = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            BarUI.Fill(ui.DropDownItems, links, true, images, largeImages);
            return ui;
        }
    }

    /// <summary>An editor on a bar, made from its repository item; EditValue stays in step with the editor.</summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        readonly List<XtraEditors.BaseEdit> editors = new List<XtraEditors.BaseEdit>();

        public event EventHandler EditValueChanged;

        public RepositoryItem Edit { get; set; }
        public int EditWidth { get; set; }
        public bool AutoFillWidth { get; set; }

        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                foreach (var editor in editors) editor.EditValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        protected override ToolStripItem Create(BarItemLink link, bool inMenu, ImageCollection images, ImageCollection largeImages)
        {
            var editor = (Edit ?? new RepositoryItemTextEdit()).CreateEditor();
            editor.EditValue = editValue;
            editor.Width = link.Width > 0 ? link.Width : Width > 0 ? Width : EditWidth > 0 ? EditWidth : 100;
            editor.EditValueChanged += (s, e) => EditValue = editor.EditValue;
            editors.Add(editor);
            editor.Disposed += (s, e) => editors.Remove(editor);
            return new ToolStripControlHost(editor) { AutoSize = false, Width = editor.Width };
        }

        protected override void Update(BarItemLink link, ToolStripItem ui)
        {
            ui.Enabled = Enabled;
            ui.Available = link.Visible && Visibility != BarItemVisibility.Never && Visibility != BarItemVisibility.OnlyInCustomizing;
        }
    }

    public class BarItems : List<BarItem> { }

    public class OptionsBar
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DrawDragBorder { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool MultiLine { get; set; }
        public bool AllowRename { get; set; }
        public bool DisableClose { get; set; }
        public bool DisableCustomization { get; set; }
    }

    /// <summary>A toolbar, main menu or status bar of a <see cref="BarManager"/>.</summary>
    [DesignTimeVisible(false), ToolboxItem(false)]
    public class Bar : Component, IBarLinksOwner
    {
        public Bar()
        {
            ItemLinks = new BarItemLinkCollection(this);
            LinksPersistInfo = new LinksInfo(ItemLinks);
        }

        public string BarName { get; set; } = "";
        public string Text { get; set; } = "";
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        /// <summary>
        /// Changing Visible after the strip is built neither hides nor shows it in this stub,
        /// because only BuildBar reads this value. DevExpress hides or shows the bar at once.
        /// </summary>
        public bool Visible { get; set; } = true;
        public OptionsBar OptionsBar { get; } = new OptionsBar();
        public BarItemAppearances BarAppearance { get; } = new BarItemAppearances();
        public LinksInfo LinksPersistInfo { get; }
        internal BarItemLinkCollection ItemLinks { get; }
        internal BarManager Manager;
        internal ToolStrip Strip;

        void IBarLinksOwner.LinksChanged() { if (Strip != null) Manager.BuildBar(this); }
    }

    public class Bars : Collection<Bar>
    {
        readonly BarManager manager;
        internal Bars(BarManager manager) { this.manager = manager; }
        public void AddRange(Bar[] bars) { foreach (var bar in bars) { bar.Manager = manager; Add(bar); } }
    }

    /// <summary>The strip along a form edge that holds the bars docked there.</summary>
    public class BarDockControl : Panel
    {
        public BarManager Manager { get; set; }
    }

    public class BarDockControls : List<BarDockControl> { }

    /// <summary>
    /// Holds the bars and items of a form. On EndInit each bar becomes a ToolStrip (a MenuStrip for the main menu, a
    /// StatusStrip for the status bar) in the dock control of its edge.
    /// </summary>
    public class BarManager : Component, ISupportInitialize
    {
        public BarManager() { Bars = new Bars(this); }
        public BarManager(IContainer container) : this() { container?.Add(this); }

        public Bars Bars { get; }
        public BarItems Items { get; } = new BarItems();
        public BarManagerCategoryCollection Categories { get; } = new BarManagerCategoryCollection();
        public BarDockControls DockControls { get; } = new BarDockControls();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public Control Form { get; set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { foreach (var bar in Bars.OrderBy(b => b.DockRow).ThenBy(b => b.DockCol)) BuildBar(bar); }

        internal void BuildBar(Bar bar)
        {
            // None, Standalone and any other style not listed here map to the top edge. DevExpress
            // floats such a bar or hosts it in a stand-alone dock control.
            var dock = bar.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom
                     : bar.DockStyle == BarDockStyle.Left ? DockStyle.Left
                     : bar.DockStyle == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
            var host = (Control)DockControls.FirstOrDefault(d => d.Dock == dock) ?? Form;
            // When there is no dock control for that edge and Form is null, the bar is skipped
            // without an error and never gets a strip.
            if (host == null) return;
            if (bar.Strip == null)
            {
                bar.Strip = bar == StatusBar ? new StatusStrip { SizingGrip = false } : bar == MainMenu ? new MenuStrip() : new ToolStrip();
                bar.Strip.Name = bar.BarName;
                bar.Strip.Text = bar.Text;
                bar.Strip.Dock = dock;
                bar.Strip.GripStyle = ToolStripGripStyle.Hidden;
                bar.Strip.Visible = bar.Visible;
                host.Controls.Add(bar.Strip);
                bar.Strip.BringToFront();
            }
            BarUI.Fill(bar.Strip.Items, bar.ItemLinks, false, Images as ImageCollection, LargeImages as ImageCollection);
            if (host is BarDockControl)
            {
                // The dock control is sized from the strips of visible bars only. With two top
                // bars 25 high, the host becomes 50 high; left and right hosts take the widest
                // strip, or 0 when there is none.
                var strips = Bars.Where(b => b.Visible && b.Strip?.Parent == host).Select(b => b.Strip).ToArray();
                if (dock == DockStyle.Top || dock == DockStyle.Bottom) host.Height = strips.Sum(s => s.Height);
                else host.Width = strips.Select(s => s.Width).DefaultIfEmpty(0).Max();
            }
        }
    }

    /// <summary>A menu of item links; as a ribbon's application menu it drops down from the ribbon's menu button.</summary>
    public class PopupMenu : Component, IBarLinksOwner, ISupportInitialize
    {
        public PopupMenu(IContainer container) { ItemLinks = new BarItemLinkCollection(this); container?.Add(this); }

        public string Name { get; set; }
        public BarItemLinkCollection ItemLinks { get; }
        public Ribbon.RibbonControl Ribbon { get; set; }

        void IBarLinksOwner.LinksChanged() { }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        internal void FillMenu(ToolStripItemCollection items) =>
            BarUI.Fill(items, ItemLinks, true, Ribbon?.Images as ImageCollection, null);
    }

    /// <summary>Builds ToolStrip items from item links, and finds them again.</summary>
    public static class BarUI
    {
        internal static void Fill(ToolStripItemCollection target, IEnumerable<BarItemLink> links, bool inMenu, ImageCollection images, ImageCollection largeImages)
        {
            foreach (var old in target.Cast<ToolStripItem>().ToArray()) old.Dispose();
            target.Clear();
            foreach (var link in links)
            {
                if (link.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                target.Add(link.Item.Show(link, inMenu, images, largeImages));
            }
        }

        /// <summary>
        /// Every ToolStrip item under a control (bars, ribbon pages, status bars and their drop-downs): a test finds
        /// the button of a BarItem as the item whose Tag is that BarItem, and clicks it with PerformClick.
        /// </summary>
        public static IEnumerable<ToolStripItem> AllItems(Control root)
        {
            foreach (Control c in root.Controls)
            {
                if (c is ToolStrip strip)
                    foreach (var item in Walk(strip.Items)) yield return item;
                foreach (var item in AllItems(c)) yield return item;
            }
        }

        static IEnumerable<ToolStripItem> Walk(ToolStripItemCollection items)
        {
            foreach (ToolStripItem item in items)
            {
                yield return item;
                if (item is ToolStripDropDownItem dd)
                    foreach (var sub in Walk(dd.DropDownItems)) yield return sub;
            }
        }
    }
}
