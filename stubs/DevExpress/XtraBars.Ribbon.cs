// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraBars.Ribbon, written from this project's callers
// only. A ribbon is a "Menú" drop-down (the application menu, when it has one) above a TabControl with a tab per page
// (pages of page categories included); each page group is a ToolStrip of its item links, captioned with the group's
// text. Skins and layout settings are accepted and ignored.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars.Ribbon
{
    [Flags] public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }

    /// <summary>A form that hosts a ribbon.</summary>
    public class RibbonForm : XtraEditors.XtraForm
    {
        public RibbonControl Ribbon { get; set; }
        public RibbonStatusBar StatusBar { get; set; }
    }

    public class RibbonQuickAccessToolbar
    {
        public bool ShowCustomizeItem { get; set; } = true;
    }

    public class RibbonPageGroup : Component, IBarLinksOwner
    {
        bool visible = true;
        string text = "";

        public RibbonPageGroup() { ItemLinks = new BarItemLinkCollection(this); }

        public string Name { get; set; } = "";
        /// <summary>The caption; left empty, the group's own (DefaultText) is shown.</summary>
        public string Text { get => text.Length > 0 ? text : DefaultText; set => text = value ?? ""; }
        protected virtual string DefaultText => "";
        public BarItemLinkCollection ItemLinks { get; }
        public bool Visible { get => visible; set { visible = value; if (Strip != null) Strip.Visible = value; } }
        internal RibbonPage Page;
        internal ToolStrip Strip;

        void IBarLinksOwner.LinksChanged() { if (Strip != null) Page.Ribbon.FillGroup(this); }
    }

    public class RibbonPageGroupCollection : Collection<RibbonPageGroup>
    {
        readonly RibbonPage page;
        internal RibbonPageGroupCollection(RibbonPage page) { this.page = page; }
        public void AddRange(RibbonPageGroup[] groups) { foreach (var g in groups) { g.Page = page; Add(g); } }
    }

    public class RibbonPage : Component
    {
        public RibbonPage() { Groups = new RibbonPageGroupCollection(this); }

        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public RibbonPageGroupCollection Groups { get; }
        public RibbonPageCategory Category { get; internal set; }
        internal RibbonControl Ribbon;
        internal TabPage Tab;
    }

    public class RibbonPageCollection : Collection<RibbonPage>
    {
        readonly Action<RibbonPage> added;
        internal RibbonPageCollection(Action<RibbonPage> added) { this.added = added; }
        public void AddRange(RibbonPage[] pages) { foreach (var p in pages) { Add(p); added(p); } }
    }

    /// <summary>A coloured set of pages; its pages show after the ribbon's own.</summary>
    public class RibbonPageCategory : Component
    {
        public RibbonPageCategory() { Pages = new RibbonPageCollection(p => p.Category = this); }

        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public Color Color { get; set; }
        public RibbonPageCollection Pages { get; }
    }

    public class RibbonPageCategoryCollection : Collection<RibbonPageCategory>
    {
        public void AddRange(RibbonPageCategory[] categories) { foreach (var c in categories) Add(c); }
    }

    /// <summary>The ribbon. It is built on EndInit (or when shown); a group's links and visibility update at once.</summary>
    public class RibbonControl : Control, ISupportInitialize
    {
        readonly TabControl tabs = new TabControl { Dock = DockStyle.Fill };
        readonly ToolStrip appBar = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden, Visible = false };
        readonly ToolStripDropDownButton appButton = new ToolStripDropDownButton("Menú") { Name = "ApplicationButton" };
        PopupMenu applicationMenu;
        bool built;

        public RibbonControl()
        {
            Dock = DockStyle.Top;
            Height = 144;
            Pages = new RibbonPageCollection(p => p.Ribbon = this);
            appBar.Items.Add(appButton);
            appButton.DropDownOpening += (s, e) => applicationMenu?.FillMenu(appButton.DropDownItems);
            appButton.DropDownItems.Add(new ToolStripMenuItem());
            Controls.Add(tabs);
            Controls.Add(appBar);
        }

        public BarItems Items { get; } = new BarItems();
        public RibbonPageCollection Pages { get; }
        public RibbonPageCategoryCollection PageCategories { get; } = new RibbonPageCategoryCollection();
        public BarManagerCategoryCollection Categories { get; } = new BarManagerCategoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public BarButtonItem ExpandCollapseItem { get; } = new BarButtonItem { Visibility = BarItemVisibility.Never };
        public RibbonQuickAccessToolbar Toolbar { get; } = new RibbonQuickAccessToolbar();
        public RibbonStatusBar StatusBar { get; set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public Image ApplicationIcon { get; set; }
        public int MaxItemId { get; set; }
        /// <summary>
        /// The "Menú" button's visibility depends only on ApplicationButtonDropDownControl, so
        /// ShowApplicationButton and ApplicationIcon have no effect in this stub. In DevExpress,
        /// DefaultBoolean.False hides the application button.
        /// </summary>
        public DefaultBoolean ShowApplicationButton { get; set; }

        /// <summary>The application menu (a PopupMenu), shown from the ribbon's "Menú" button.</summary>
        public object ApplicationButtonDropDownControl
        {
            get => applicationMenu;
            // A value that is not a PopupMenu is stored as null here and the menu button stays
            // hidden. DevExpress also accepts other drop-down controls, such as an
            // ApplicationMenu.
            set { applicationMenu = value as PopupMenu; appBar.Visible = applicationMenu != null; }
        }

        public RibbonPage SelectedPage
        {
            get { Build(); return tabs.SelectedTab?.Tag as RibbonPage; }
            set { Build(); if (value?.Tab != null) tabs.SelectedTab = value.Tab; }
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => Build();

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            Build();
        }

        void Build()
        {
            // The ribbon is built only once, so pages, categories or groups added after EndInit or
            // handle creation get no tab or strip in this stub. DevExpress shows a page that is
            // added later.
            if (built) return;
            built = true;
            foreach (var page in Pages.Concat(PageCategories.SelectMany(c => c.Pages)))
            {
                page.Ribbon = this;
                page.Tab = new TabPage(page.Text) { Tag = page, Name = page.Name };
                var flow = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, WrapContents = false };
                page.Tab.Controls.Add(flow);
                foreach (var group in page.Groups)
                {
                    group.Page = page;
                    group.Strip = new ToolStrip { Dock = DockStyle.None, AutoSize = true, GripStyle = ToolStripGripStyle.Hidden, Name = group.Name, Visible = group.Visible };
                    FillGroup(group);
                    flow.Controls.Add(group.Strip);
                }
                tabs.TabPages.Add(page.Tab);
            }
        }

        internal void FillGroup(RibbonPageGroup group)
        {
            BarUI.Fill(group.Strip.Items, group.ItemLinks, false, Images as ImageCollection, LargeImages as ImageCollection);
            group.Strip.Items.Add(new ToolStripSeparator());
            group.Strip.Items.Add(new ToolStripLabel(group.Text) { ForeColor = SystemColors.GrayText });
        }
    }

    /// <summary>The status bar of a ribbon form: a StatusStrip of its item links.</summary>
    public class RibbonStatusBar : Control, IBarLinksOwner
    {
        readonly StatusStrip strip = new StatusStrip { Dock = DockStyle.Fill, SizingGrip = false };

        public RibbonStatusBar()
        {
            ItemLinks = new BarItemLinkCollection(this);
            Dock = DockStyle.Bottom;
            Height = 24;
            Controls.Add(strip);
        }

        public BarItemLinkCollection ItemLinks { get; }
        public RibbonControl Ribbon { get; set; }

        void IBarLinksOwner.LinksChanged() => BarUI.Fill(strip.Items, ItemLinks, false, null, null);
    }
}
