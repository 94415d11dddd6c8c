// Stand-in for DevExpress WinForms (not served here): DevExpress.XtraWizard, written from this project's callers only.
// The wizard shows one page at a time with working Back/Next/Finish/Cancel buttons and raises
// SelectedPageChanging/Changed.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraWizard
{
    public enum Direction { Forward, Backward }

    /// <summary>A page of a wizard: a panel with the page's own controls under its title.</summary>
    public class BaseWizardPage : Panel
    {
        bool allowNext = true, allowBack = true, allowCancel = true, allowFinish = true;

        public WizardControl Wizard { get; internal set; }
        public bool AllowNext { get => allowNext; set { allowNext = value; Wizard?.UpdateButtons(); } }
        public bool AllowBack { get => allowBack; set { allowBack = value; Wizard?.UpdateButtons(); } }
        public bool AllowCancel { get => allowCancel; set { allowCancel = value; Wizard?.UpdateButtons(); } }

        /// <summary>The lines shown above the page's controls.</summary>
        internal virtual string Heading => Text;
    }

    public class WizardPage : BaseWizardPage
    {
        public string DescriptionText { get; set; } = "";
        internal override string Heading => Text + Environment.NewLine + DescriptionText;
    }

    public class WelcomeWizardPage : BaseWizardPage
    {
        public string IntroductionText { get; set; } = "";
        public string ProceedText { get; set; } = "";
        internal override string Heading => Text + Environment.NewLine + Environment.NewLine + IntroductionText + Environment.NewLine + Environment.NewLine + ProceedText;
    }

    public class CompletionWizardPage : BaseWizardPage
    {
        public string FinishText { get; set; } = "";
        public string ProceedText { get; set; } = "";
        internal override string Heading => Text + Environment.NewLine + Environment.NewLine + FinishText + Environment.NewLine + Environment.NewLine + ProceedText;
    }

    public class WizardPageChangingEventArgs : CancelEventArgs
    {
        public WizardPageChangingEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction)
        { PrevPage = prevPage; Page = page; Direction = direction; }
        public BaseWizardPage PrevPage { get; }
        public BaseWizardPage Page { get; set; }
        public Direction Direction { get; }
    }

    public delegate void WizardPageChangingEventHandler(object sender, WizardPageChangingEventArgs e);

    public class WizardPageChangedEventArgs : EventArgs
    {
        public WizardPageChangedEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction)
        { PrevPage = prevPage; Page = page; Direction = direction; }
        public BaseWizardPage PrevPage { get; }
        public BaseWizardPage Page { get; }
        public Direction Direction { get; }
    }

    public delegate void WizardPageChangedEventHandler(object sender, WizardPageChangedEventArgs e);

    public class WizardPageCollection : Collection<BaseWizardPage>
    {
        readonly WizardControl wizard;
        internal WizardPageCollection(WizardControl wizard) { this.wizard = wizard; }
        public void AddRange(BaseWizardPage[] pages) { foreach (var p in pages) Add(p); }
        protected override void InsertItem(int index, BaseWizardPage item)
        {
            if (Contains(item)) return;
            base.InsertItem(index, item);
            wizard.Added(item);
        }
    }

    /// <summary>
    /// A wizard: the selected page fills the control under its heading, above Back, Next (Finish on the last page) and
    /// Cancel buttons (named BackButton, NextButton, CancelButton). Next and Back raise SelectedPageChanging (whose
    /// handler may pick another page or cancel) and SelectedPageChanged; Finish and Cancel close the form.
    /// </summary>
    public class WizardControl : Control, ISupportInitialize
    {
        readonly Label heading = new Label { Dock = DockStyle.Top, Height = 56, Padding = new Padding(8), Font = new Font(Control.DefaultFont, FontStyle.Bold) };
        readonly Panel body = new Panel { Dock = DockStyle.Fill };
        readonly FlowLayoutPanel buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft, Padding = new Padding(4) };
        readonly Button back = new Button { Name = "BackButton" }, next = new Button { Name = "NextButton" }, cancel = new Button { Name = "CancelButton" };
        BaseWizardPage selected;

        public WizardControl()
        {
            Pages = new WizardPageCollection(this);
            buttons.Controls.AddRange(new Control[] { cancel, next, back });
            Controls.Add(body);
            Controls.Add(heading);
            Controls.Add(buttons);
            // Unlike DevExpress, whose WizardControl raises PrevClick, NextClick, FinishClick and
            // CancelClick for these buttons, this stub raises none of those events: Back and Next
            // go straight to the page change, and Finish and Cancel close the form.
            back.Click += (s, e) => Go(Direction.Backward);
            next.Click += (s, e) => { if (IsLast) FindForm()?.Close(); else Go(Direction.Forward); };
            cancel.Click += (s, e) => FindForm()?.Close();
            UpdateButtons();
        }

        public event WizardPageChangingEventHandler SelectedPageChanging;
        public event WizardPageChangedEventHandler SelectedPageChanged;

        public WizardPageCollection Pages { get; }
        public string NextText { get; set; } = "&Next >";
        public string PreviousText { get; set; } = "< &Back";
        public string FinishText { get; set; } = "&Finish";
        public string CancelText { get; set; } = "Cancel";
        public string HelpText { get; set; } = "&Help";

        /// <summary>The page shown; setting it moves there as Next/Back do (the changing handler may redirect).</summary>
        public BaseWizardPage SelectedPage
        {
            get => selected;
            set
            {
                if (value == selected || value == null) return;
                if (selected == null) { Show(value, null, Direction.Forward); return; }
                MoveTo(value, Pages.IndexOf(value) >= Pages.IndexOf(selected) ? Direction.Forward : Direction.Backward);
            }
        }

        bool IsLast => Pages.IndexOf(selected) == Pages.Count - 1;

        internal void Added(BaseWizardPage page)
        {
            page.Wizard = this;
            page.Visible = false;
            page.Dock = DockStyle.Fill;
            if (!body.Controls.Contains(page)) body.Controls.Add(page);
            if (selected == null) Show(page, null, Direction.Forward);
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is BaseWizardPage page) { page.Visible = page == selected; page.Dock = DockStyle.Fill; body.Controls.Add(page); }
        }

        void Go(Direction direction)
        {
            int i = Pages.IndexOf(selected) + (direction == Direction.Forward ? 1 : -1);
            if (i >= 0 && i < Pages.Count) MoveTo(Pages[i], direction);
        }

        void MoveTo(BaseWizardPage page, Direction direction)
        {
            var e = new WizardPageChangingEventArgs(selected, page, direction);
            SelectedPageChanging?.Invoke(this, e);
            if (e.Cancel || e.Page == null) return;
            Show(e.Page, selected, direction);
        }

        void Show(BaseWizardPage page, BaseWizardPage previous, Direction direction)
        {
            selected = page;
            foreach (var p in Pages) p.Visible = p == page;
            UpdateButtons();
            if (previous != null) SelectedPageChanged?.Invoke(this, new WizardPageChangedEventArgs(previous, page, direction));
        }

        internal void UpdateButtons()
        {
            heading.Text = selected?.Heading;
            heading.Height = selected is WizardPage ? 56 : Math.Max(56, Height / 2);
            back.Text = PreviousText;
            next.Text = IsLast ? FinishText : NextText;
            cancel.Text = CancelText;
            back.Enabled = selected != null && selected.AllowBack && Pages.IndexOf(selected) > 0;
            next.Enabled = selected != null && (IsLast || selected.AllowNext);
            cancel.Enabled = selected == null || selected.AllowCancel;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => UpdateButtons();
    }
}
