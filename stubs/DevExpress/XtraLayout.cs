// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraLayout, written from this project's callers only.
// A LayoutControl keeps its controls where the designer put them and shows each item's caption beside its control;
// items set to LayoutVisibility.Never hide their control. Other layout settings are accepted and ignored.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always, Never, OnlyInCustomization, OnlyInRuntime }
}

namespace DevExpress.XtraLayout
{
    using DevExpress.XtraLayout.Utils;

    public class OptionsItemText
    {
        public int TextToControlDistance { get; set; }
    }

    public class LayoutCustomizationFormOptions
    {
        public Rectangle? DesignTimeCustomizationFormPositionAndSize { get; set; }
    }

    public class LayoutOptionsView
    {
        public bool UseDefaultDragAndDropRendering { get; set; } = true;
    }

    public abstract class BaseLayoutItem : Component, ISupportInitialize
    {
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public string CustomizationFormText { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public Size TextSize { get; set; }
        public bool TextVisible { get; set; } = true;
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        LayoutVisibility visibility;
        internal Label Caption;

        public Control Control { get; set; }
        public int TextToControlDistance { get; set; }

        /// <summary>Never (or OnlyInCustomization) hides the item's control and caption.</summary>
        public LayoutVisibility Visibility { get => visibility; set { visibility = value; Show(); } }

        internal void Show()
        {
            bool visible = visibility != LayoutVisibility.Never && visibility != LayoutVisibility.OnlyInCustomization;
            if (Control != null) Control.Visible = visible;
            if (Caption != null) Caption.Visible = visible;
        }
    }

    public class EmptySpaceItem : BaseLayoutItem
    {
        public bool AllowHotTrack { get; set; }
    }

    public class LayoutGroupItemCollection : List<BaseLayoutItem> { }

    public class LayoutControlGroup : BaseLayoutItem
    {
        public LayoutGroupItemCollection Items { get; } = new LayoutGroupItemCollection();
        public bool GroupBordersVisible { get; set; } = true;
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();

        internal IEnumerable<BaseLayoutItem> All => Items.SelectMany(i => i is LayoutControlGroup g ? new[] { i }.Concat(g.All) : new[] { i });
    }

    /// <summary>A panel that keeps its controls where the designer put them and labels them with their items' captions.</summary>
    public class LayoutControl : Panel, ISupportInitialize, XtraEditors.IStyleController
    {
        public LayoutControlGroup Root { get; set; }
        public LayoutOptionsView OptionsView { get; } = new LayoutOptionsView();
        public LayoutCustomizationFormOptions OptionsCustomizationForm { get; } = new LayoutCustomizationFormOptions();

        void ISupportInitialize.BeginInit() { }

        /// <summary>Adds a caption label left of each item's control and hides the controls of hidden items.</summary>
        void ISupportInitialize.EndInit()
        {
            if (Root == null) return;
            foreach (var item in Root.All.OfType<LayoutControlItem>().Where(i => i.Control != null && i.Caption == null))
            {
                if (item.TextVisible && item.Text != "")
                {
                    int width = item.TextSize.Width > 0 ? item.TextSize.Width : TextRenderer.MeasureText(item.Text, Font).Width;
                    item.Caption = new Label { Text = item.Text, AutoSize = true, Location = new Point(Math.Max(0, item.Control.Left - width - 4), item.Control.Top + 3) };
                    Controls.Add(item.Caption);
                }
                item.Show();
            }
        }
    }
}
