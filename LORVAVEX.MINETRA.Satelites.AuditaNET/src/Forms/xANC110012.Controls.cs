/*
 * Builds the audit master-list form: a voucher grid with check-mark selection, a month and year
 * bar naming the logged export period, and an Espirit ribbon page with two export buttons. The
 * receipt button starts hidden and disabled until the employee and catalogue export reveals it.
 * Grid layout changes are saved per origin.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraSplashScreen;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core;
using LORVAVEX.MINETRA.WinForms.Common;

namespace AuditaNET.Forms
{
    /// <summary>
    /// The audit's master list (ImportGrid1: the vouchers (CLS_gMaestraInfo) of the origin chosen,
    /// checked rows being the selection) and the export of its payroll receipts, employees and catalogues to an Espirit
    /// payroll database (ribbon page Espirit). The receipt export is offered once the employees and
    /// catalogues have gone.
    /// </summary>
    public partial class xANC110012
    {
        private RibbonPage EspiritRibbonPage;
        private RibbonPageGroup EspiritRibbonPageGroup;
        private BarButtonItem TrabajadoresEspiritbarButtonItem;
        private BarButtonItem ExportarEspiritbarButtonItem;
        private PanelControl PeriodoPanelControl;
        private ComboBoxEdit MonthComboBoxEdit;
        private SpinEdit AnioSpinEdit;
        private GridControl ImportGrid1;
        private GridView ImportGrid1View;
        private SplashScreenManager splashScreenManager1;
        private GridCheckMarksSelection TempGridCheckMarkSelection;
        /// <summary>
        /// Results of the last connection and empty-database checks, set by either export handler.
        /// </summary>
        private bool ExisteConexion;
        private bool BaseVacia;

        /// <summary>
        /// The Espirit project and the business classes the export works with.
        /// </summary>
        public CLS_CurrentSettings CurrentSettings { get; set; } = new CLS_CurrentSettings();

        /// <summary>
        /// The origin of the vouchers shown (e.g. "Recibos de Nómina"); each keeps its own layout.
        /// </summary>
        public string OrigenSeleccionado { get; set; } = "";

        public xANC110012()
        {
            InitializeComponent();
            // The selection wraps ImportGrid1View, so it must come after InitializeComponent
            // creates the view.
            TempGridCheckMarkSelection = new GridCheckMarksSelection(ImportGrid1View);
        }

        private string GetNameLayout(string Origen)
        {
            // With Name "xANC110012" and origin "Recibos de Nómina" this gives "xANC110012_Recibos
            // de Nómina".
            return this.Name + "_" + Origen;
        }

        /// <summary>
        /// MonthNames has thirteen entries, the last empty, so item 12 is dropped; in March the
        /// selected index is 3 - 1 = 2.
        /// </summary>
        private void InitializeComponent()
        {
            this.EspiritRibbonPage = new RibbonPage();
            this.EspiritRibbonPageGroup = new RibbonPageGroup();
            this.TrabajadoresEspiritbarButtonItem = new BarButtonItem();
            this.ExportarEspiritbarButtonItem = new BarButtonItem();
            this.PeriodoPanelControl = new PanelControl();
            this.MonthComboBoxEdit = new ComboBoxEdit();
            this.AnioSpinEdit = new SpinEdit();
            this.ImportGrid1 = new GridControl();
            this.ImportGrid1View = new GridView();
            this.splashScreenManager1 = new SplashScreenManager(this, null, true, true);
            ((System.ComponentModel.ISupportInitialize)(this.ImportGrid1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ImportGrid1View)).BeginInit();
            //
            // TrabajadoresEspiritbarButtonItem
            //
            this.TrabajadoresEspiritbarButtonItem.Caption = "Exportar Trabajadores y Catálogos a Espirit";
            this.TrabajadoresEspiritbarButtonItem.Name = "TrabajadoresEspiritbarButtonItem";
            this.TrabajadoresEspiritbarButtonItem.ItemClick += new ItemClickEventHandler(this.TrabajadoresEspiritbarButtonItem_ItemClick);
            //
            // ExportarEspiritbarButtonItem
            //
            this.ExportarEspiritbarButtonItem.Caption = "Exportar Recibos de Nómina a Espirit";
            this.ExportarEspiritbarButtonItem.Name = "ExportarEspiritbarButtonItem";
            this.ExportarEspiritbarButtonItem.Visibility = BarItemVisibility.Never;
            this.ExportarEspiritbarButtonItem.Enabled = false;
            this.ExportarEspiritbarButtonItem.ItemClick += new ItemClickEventHandler(this.ExportarEspiritbarButtonItem_ItemClick);
            //
            // RibbonControl
            //
            this.RibbonControl.Items.AddRange(new BarItem[] { this.TrabajadoresEspiritbarButtonItem, this.ExportarEspiritbarButtonItem });
            this.RibbonControl.Pages.AddRange(new RibbonPage[] { this.EspiritRibbonPage });
            this.EspiritRibbonPage.Groups.AddRange(new RibbonPageGroup[] { this.EspiritRibbonPageGroup });
            this.EspiritRibbonPage.Name = "EspiritRibbonPage";
            this.EspiritRibbonPage.Text = "Espirit";
            this.EspiritRibbonPageGroup.ItemLinks.Add(this.TrabajadoresEspiritbarButtonItem);
            this.EspiritRibbonPageGroup.ItemLinks.Add(this.ExportarEspiritbarButtonItem);
            this.EspiritRibbonPageGroup.Name = "EspiritRibbonPageGroup";
            this.EspiritRibbonPageGroup.Text = "Exportar";
            //
            // PeriodoPanelControl: the period the export is logged under
            //
            this.MonthComboBoxEdit.Name = "MonthComboBoxEdit";
            this.MonthComboBoxEdit.Properties.Items.AddRange(System.Globalization.CultureInfo.GetCultureInfo("es-MX").DateTimeFormat.MonthNames);
            this.MonthComboBoxEdit.Properties.Items.RemoveAt(12);
            this.MonthComboBoxEdit.SelectedIndex = DateTime.Today.Month - 1;
            this.MonthComboBoxEdit.Location = new System.Drawing.Point(5, 5);
            this.AnioSpinEdit.Name = "AnioSpinEdit";
            this.AnioSpinEdit.EditValue = DateTime.Today.Year;
            this.AnioSpinEdit.Location = new System.Drawing.Point(130, 5);
            this.PeriodoPanelControl.Controls.Add(this.MonthComboBoxEdit);
            this.PeriodoPanelControl.Controls.Add(this.AnioSpinEdit);
            this.PeriodoPanelControl.Dock = DockStyle.Top;
            this.PeriodoPanelControl.Height = 32;
            this.PeriodoPanelControl.Name = "PeriodoPanelControl";
            //
            // ImportGrid1
            //
            this.ImportGrid1.Dock = DockStyle.Fill;
            this.ImportGrid1.MainView = this.ImportGrid1View;
            this.ImportGrid1.Name = "ImportGrid1";
            this.ImportGrid1.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.ImportGrid1View });
            this.ImportGrid1View.GridControl = this.ImportGrid1;
            this.ImportGrid1View.Columns.AddRange(new DevExpress.XtraGrid.Columns.GridColumn[] {
                new DevExpress.XtraGrid.Columns.GridColumn { FieldName = "ID", Name = "colID", Caption = "ID", Visible = true, VisibleIndex = 0 },
                new DevExpress.XtraGrid.Columns.GridColumn { FieldName = "Origen", Name = "colOrigen", Caption = "Origen", Visible = true, VisibleIndex = 1 } });
            this.ImportGrid1View.Name = "ImportGrid1View";
            this.ImportGrid1View.Layout += new EventHandler(this.ImportGrid1View_Layout);
            //
            // xANC110012
            //
            this.ClientPanel.Controls.Add(this.ImportGrid1);
            this.ClientPanel.Controls.Add(this.PeriodoPanelControl);
            this.Name = "xANC110012";
            this.Text = "AuditaNET - Exportación a Espirit";
            ((System.ComponentModel.ISupportInitialize)(this.ImportGrid1View)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ImportGrid1)).EndInit();
        }
    }
}
