// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraEditors forms, containers, labels, buttons and
// message box, written from this project's callers only, on System.Windows.Forms. Look-and-feel is ignored.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }

    public class XtraForm : Form
    {
        bool activated;

        /// <summary>
        /// Mono raises Activated only when a window manager activates the window, and Xvfb has none: a form that nothing
        /// has activated by the time it is shown is activated then, before Shown, as on .NET.
        /// </summary>
        protected override void OnActivated(EventArgs e) { activated = true; base.OnActivated(e); }

        protected override void OnShown(EventArgs e)
        {
            if (!activated) OnActivated(e);
            base.OnShown(e);
        }

        /// <summary>
        /// As on .NET, disposing a form shown modal ends its dialog (Cancel unless a result was set). Mono's dialog, when
        /// its form is destroyed with no result, would leave the windows it disabled disabled: the result is set first.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && Modal && DialogResult == DialogResult.None) DialogResult = DialogResult.Cancel;
            base.Dispose(disposing);
        }
    }

    public class XtraUserControl : UserControl { }

    public class PanelControl : Panel, ISupportInitialize
    {
        public new Controls.BorderStyles BorderStyle { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A panel with its caption drawn on top.</summary>
    public class GroupControl : PanelControl
    {
        public GroupControl() { Padding = new Padding(2, 20, 2, 2); ResizeRedraw = true; }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Text, Font, new Point(4, 3), ForeColor);
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
        }
    }

    public class SplitterControl : Splitter { }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public new Controls.BorderStyles BorderStyle { get; set; }

        public LabelAutoSizeMode AutoSizeMode
        {
            get => AutoSize ? LabelAutoSizeMode.Default : LabelAutoSizeMode.None;
            set => AutoSize = value != LabelAutoSizeMode.None;
        }
    }

    public class SimpleButton : Button
    {
        public IStyleController StyleController { get; set; }
    }

    /// <summary>Something an editor may take its style from (here a layout control); styles are ignored.</summary>
    public interface IStyleController { }

    /// <summary>A panel that a popup container editor drops down.</summary>
    public class PopupContainerControl : PanelControl { }

    /// <summary>The DevExpress message box; it hands on to System.Windows.Forms.MessageBox.</summary>
    public static class XtraMessageBox
    {
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
    }
}
