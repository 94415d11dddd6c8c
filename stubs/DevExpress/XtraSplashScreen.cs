// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraWaitForm and DevExpress.XtraSplashScreen,
// written from this project's callers only. The splash manager shows a simple wait form on the calling thread.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraWaitForm
{
    /// <summary>A small form with a caption and a description, shown while work runs.</summary>
    public class WaitForm : Form
    {
        readonly Label caption = new Label { Dock = DockStyle.Top, Height = 24, Font = new Font(Control.DefaultFont, FontStyle.Bold), Name = "Caption", Text = "Por favor espere" };
        readonly Label description = new Label { Dock = DockStyle.Fill, Name = "Description", Text = "Cargando..." };

        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedSingle;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            Size = new Size(260, 90);
            Padding = new Padding(8);
            Controls.Add(description);
            Controls.Add(caption);
        }

        public virtual void SetCaption(string text) { caption.Text = text; caption.Refresh(); }
        public virtual void SetDescription(string text) { description.Text = text; description.Refresh(); }
    }
}

namespace DevExpress.XtraSplashScreen
{
    using DevExpress.XtraWaitForm;

    /// <summary>Shows and closes a wait form (the given WaitForm type, else a plain one) on the calling thread.</summary>
    public class SplashScreenManager : Component
    {
        static Form shared;
        readonly Type formType;
        Form shown;

        public SplashScreenManager() { }
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { formType = splashFormType; }

        public int ClosingDelay { get; set; }
        public bool IsSplashFormVisible => shown != null && !shown.IsDisposed && shown.Visible;

        static Form Open(Type type)
        {
            var form = type != null && typeof(Form).IsAssignableFrom(type) ? (Form)Activator.CreateInstance(type) : new WaitForm();
            form.TopMost = true;
            form.Show();
            form.Refresh();
            return form;
        }

        public void ShowWaitForm() { if (!IsSplashFormVisible) shown = Open(formType); }

        public void CloseWaitForm()
        {
            shown?.Close();
            shown?.Dispose();
            shown = null;
        }

        public void SetWaitFormCaption(string caption) => (shown as WaitForm)?.SetCaption(caption);
        public void SetWaitFormDescription(string description) => (shown as WaitForm)?.SetDescription(description);

        public static void ShowForm(Type type) { CloseForm(); shared = Open(type); }

        public static void CloseForm()
        {
            shared?.Close();
            shared?.Dispose();
            shared = null;
        }

        protected override void Dispose(bool disposing) { if (disposing) CloseWaitForm(); base.Dispose(disposing); }
    }
}
