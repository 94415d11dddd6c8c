/*
 * Builds and drives the follow-up grid of suppliers' payment documents. On load, the rows of
 * CLS_ReporteComparativoPaper_BAL are copied into a table that adds an unticked Notificar column
 * and six template columns. The grid shows them grouped by NumeroProveedor, with the StatusP cell
 * coloured. The helpers read the grid: SelecciondePlantilla returns a row's template and
 * GetErroresComplemento lists a document's rejected invoices. ListaCorresosCC builds the recipient
 * list, InsertarCorreosErroresyExistosos logs each outcome in dt_Errores, and ActualizarEnvio
 * unmarks a document.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraSplashScreen;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer.Paper;
using LORVAVEX.MINETRA.WinForms.Common;

namespace AuditaNET.Forms.Paper
{
    /// <summary>
    /// Follow-up of the suppliers' payment documents (Docto de Pago39) and their payment
    /// complements: the rows (book ePaper_ReporteComparativo, in ReporteComparativogridView grouped by
    /// supplier) are marked for notification, each gets an escalation template (Plantilla 1..6) and
    /// the notifications are mailed (EnvioNotificaciones), their outcome shown in xANP100021.
    /// </summary>
    public partial class xANP100017
    {
        /// <summary>
        /// The columns of the rows the screen shows.
        /// </summary>
        private static readonly string[] ReportColumns =
        {
            "DoctodePago39", "Notificar", "StatusP", "Vencimiento", "Plantilla1", "Plantilla2", "Plantilla3", "Plantilla4", "Plantilla5", "Plantilla6",
            "FechaRegistro", "FechaPago", "CCPlanta", "NumeroProveedor", "Nombre", "RFCProveedor", "Factura", "Moneda", "Monto", "MontoPagoFactura", "UUID",
            "PVCorreo", "ListaCorreos", "CompanyCode", "ProfitCenter"
        };

        private RibbonPage PaperRibbonPage;
        private RibbonPageGroup PaperRibbonPageGroup;
        private BarButtonItem MarcarbarButtonItem;
        private BarButtonItem Plantilla06barButtonItem;
        private BarButtonItem EnviarbarButtonItem;
        private GridControl ReporteComparativogridControl;
        private GridView ReporteComparativogridView;
        private RepositoryItemCheckEdit Plantilla2repositoryItemCheckEdit;
        private RepositoryItemCheckEdit Plantilla3repositoryItemCheckEdit;
        private RepositoryItemCheckEdit Plantilla4repositoryItemCheckEdit;
        private RepositoryItemCheckEdit Plantilla5repositoryItemCheckEdit;
        private RepositoryItemCheckEdit Plantilla6repositoryItemCheckEdit;
        private SplashScreenManager splashScreenManager1;
        private GridCheckMarksSelection TempGridCheckMarkSelection;

        /// <summary>
        /// One row per payment document to notify (CrearTablaTempProveedores).
        /// </summary>
        private DataTable dt = new DataTable();

        /// <summary>
        /// The outcome of each notification, shown when the sending ends.
        /// </summary>
        private DataTable dt_Errores = new DataTable();

        /// <summary>
        /// InitializeComponent must run first, because the check-mark selection attaches to the
        /// grid view it creates. The dt_Errores columns must keep the order of the arguments of
        /// InsertarCorreosErroresyExistosos, which adds rows by position. Exito alone is bool, so
        /// it can hold true, false or DBNull.
        /// </summary>
        public xANP100017()
        {
            InitializeComponent();
            TempGridCheckMarkSelection = new GridCheckMarksSelection(ReporteComparativogridView);
            CrearTablaTempProveedores();
            foreach (string column in new[] { "Exito", "DoctodePago39", "RFC", "Proveedor", "Nivel", "Mensaje", "Accion", "Correo", "Estatus" })
                dt_Errores.Columns.Add(column, column == "Exito" ? typeof(bool) : typeof(string));
        }

        /// <summary>
        /// On opening, the payment documents of the book, each with Notificar and the templates unticked
        /// and its days due as a whole number.
        /// </summary>
        private void xANP100017_Load(object sender, EventArgs e)
        {
            DataTable documentos = new CLS_ReporteComparativoPaper_BAL().GetReporteComparativo();
            // Clone copies the schema but no rows. A column's DataType can only be changed while
            // the table holds no data, so Vencimiento is retyped before any row is copied.
            DataTable rows = documentos.Clone();
            rows.Columns["Vencimiento"].DataType = typeof(int);
            // The seven bool columns (Notificar and Plantilla1 to Plantilla6) are appended after
            // the book's columns and default to false.
            foreach (string column in ReportColumns.Where(c => c == "Notificar" || c.StartsWith("Plantilla")))
                rows.Columns.Add(column, typeof(bool)).DefaultValue = false;
            // Each ItemArray holds only the book's columns, in the same order as the start of the
            // clone. So every value lands in its own column, and the appended columns take their
            // default false. Vencimiento values are converted to int here, and the template
            // handlers rely on that when they unbox it.
            foreach (DataRow documento in documentos.Rows)
                rows.Rows.Add(documento.ItemArray);
            ReporteComparativogridControl.DataSource = rows;
        }

        private void EnviarbarButtonItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            EnvioNotificaciones();
        }

        /// <summary>
        /// The template chosen for the row ("Plantilla 1".."Plantilla 6"), "" when none.
        /// </summary>
        private string SelecciondePlantilla(DataRow Row)
        {
            // Checks Plantilla1 to Plantilla6 in that order and returns the first one ticked. The
            // is-bool test makes a DBNull cell count as unticked. For example, a row with
            // Plantilla3 and Plantilla5 both ticked gives "Plantilla 3".
            for (int i = 1; i <= 6; i++)
                if (Row["Plantilla" + i] is bool && (bool)Row["Plantilla" + i])
                    return "Plantilla " + i;
            return string.Empty;
        }

        /// <summary>
        /// The rejected entries (StatusP "R") of the payment document within the group, one line each
        /// (invoice and its UUID), for the template's @Errores.
        /// </summary>
        private string GetErroresComplemento(string DoctoPago39, int childCount, int currentRowHandle)
        {
            StringBuilder errores = new StringBuilder();
            // currentRowHandle is a group row (one supplier) and childCount is its number of
            // children; each child is read back as its DataRow. Only the rejected rows of the
            // given document are listed, each ending in an HTML <BR>. When there are none, the
            // result is "".
            for (int i = 0; i < childCount; i++)
            {
                DataRow dr = ((DataRowView)ReporteComparativogridView.GetRow(ReporteComparativogridView.GetChildRowHandle(currentRowHandle, i))).Row;
                if (dr["DoctodePago39"].ToString() == DoctoPago39 && dr["StatusP"].ToString() == "R")
                    errores.AppendFormat("Factura {0} (UUID {1})<BR>", dr["Factura"], dr["UUID"]);
            }
            return errores.ToString();
        }

        /// <summary>
        /// The recipients of an escalation: the contacts of the company code and profit center up to
        /// the level, then the supplier's address (the last one is the message's To).
        /// </summary>
        private string ListaCorresosCC(string CorreoProveedor, int Nivel, string CompanyCode, string ProfitCenter)
        {
            // Nivel is an upper bound, so Nivel 2 brings the contacts of levels 1 and 2. A
            // non-empty supplier address is added after the contacts, and everything is joined
            // with ";". With no contacts and no supplier address the result is "".
            List<string> correos = new CLS_ContactosPaper_BAL().GetCorreos(CompanyCode, ProfitCenter, Nivel);
            if (!string.IsNullOrEmpty(CorreoProveedor))
                correos.Add(CorreoProveedor);
            return string.Join(";", correos);
        }

        /// <summary>
        /// Records the outcome of a notification (Exito: true sent, null partly sent, false not sent).
        /// </summary>
        private void InsertarCorreosErroresyExistosos(bool? Exito, string DoctoPago39, string RFC, string Proveedor, string Nivel, string Mensaje, string Accion, string Correo, string Estatus)
        {
            // A null Exito is stored as DBNull, which stays distinct from false. The other values
            // fill the columns in the order the constructor declared them.
            dt_Errores.Rows.Add(Exito.HasValue ? (object)Exito.Value : DBNull.Value, DoctoPago39, RFC, Proveedor, Nivel, Mensaje, Accion, Correo, Estatus);
        }

        /// <summary>
        /// The payment document has been notified: its rows are no longer marked to notify.
        /// </summary>
        private void ActualizarEnvio(string DoctoPago39)
        {
            // Data row handles run from 0 to DataRowCount-1, so group rows are skipped. Every row
            // carrying that document is unmarked, not only the focused one.
            for (int h = 0; h < ReporteComparativogridView.DataRowCount; h++)
                if (ReporteComparativogridView.GetRowCellValue(h, "DoctodePago39").ToString() == DoctoPago39)
                    ReporteComparativogridView.SetRowCellValue(h, "Notificar", false);
        }

        private void ReporteComparativogridView_RowCellStyle(object sender, RowCellStyleEventArgs e)
        {
            // Only the StatusP cell is coloured: V in light green, R in light coral. Any other
            // value keeps the default style.
            if (e.Column.FieldName != "StatusP")
                return;
            if (Convert.ToString(e.CellValue) == "V")
                ValidarStatusColores(e, Color.LightGreen);
            else if (Convert.ToString(e.CellValue) == "R")
                ValidarStatusColores(e, Color.LightCoral);
        }

        /// <summary>
        /// Each ReportColumns entry becomes a visible column at its own index. NumeroProveedor is
        /// the grouping column, and groups open expanded. A template column takes its editor from
        /// editors by the number after the nine letters of "Plantilla", so "Plantilla4" uses
        /// editors[4]. Entries 0 and 1 are null, so Plantilla1 keeps the default editor and has no
        /// CheckedChanged handler.
        /// </summary>
        private void InitializeComponent()
        {
            this.PaperRibbonPage = new RibbonPage();
            this.PaperRibbonPageGroup = new RibbonPageGroup();
            this.MarcarbarButtonItem = new BarButtonItem();
            this.Plantilla06barButtonItem = new BarButtonItem();
            this.EnviarbarButtonItem = new BarButtonItem();
            this.ReporteComparativogridControl = new GridControl();
            this.ReporteComparativogridView = new GridView();
            this.Plantilla2repositoryItemCheckEdit = new RepositoryItemCheckEdit();
            this.Plantilla3repositoryItemCheckEdit = new RepositoryItemCheckEdit();
            this.Plantilla4repositoryItemCheckEdit = new RepositoryItemCheckEdit();
            this.Plantilla5repositoryItemCheckEdit = new RepositoryItemCheckEdit();
            this.Plantilla6repositoryItemCheckEdit = new RepositoryItemCheckEdit();
            this.splashScreenManager1 = new SplashScreenManager(this, null, true, true);
            ((System.ComponentModel.ISupportInitialize)(this.ReporteComparativogridControl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ReporteComparativogridView)).BeginInit();
            //
            // Bar items
            //
            this.MarcarbarButtonItem.Caption = "Marcar para notificar";
            this.MarcarbarButtonItem.Name = "MarcarbarButtonItem";
            this.MarcarbarButtonItem.ItemClick += new ItemClickEventHandler(this.MarcarbarButtonItem_ItemClick_1);
            this.Plantilla06barButtonItem.Caption = "Plantilla 06";
            this.Plantilla06barButtonItem.Name = "Plantilla06barButtonItem";
            this.Plantilla06barButtonItem.ItemClick += new ItemClickEventHandler(this.Plantilla06barButtonItem_ItemClick_1);
            this.EnviarbarButtonItem.Caption = "Enviar notificaciones";
            this.EnviarbarButtonItem.Name = "EnviarbarButtonItem";
            this.EnviarbarButtonItem.ItemClick += new ItemClickEventHandler(this.EnviarbarButtonItem_ItemClick);
            this.RibbonControl.Items.AddRange(new BarItem[] { this.MarcarbarButtonItem, this.Plantilla06barButtonItem, this.EnviarbarButtonItem });
            this.RibbonControl.Pages.AddRange(new RibbonPage[] { this.PaperRibbonPage });
            this.PaperRibbonPage.Groups.AddRange(new RibbonPageGroup[] { this.PaperRibbonPageGroup });
            this.PaperRibbonPage.Name = "PaperRibbonPage";
            this.PaperRibbonPage.Text = "Notificaciones";
            this.PaperRibbonPageGroup.ItemLinks.Add(this.MarcarbarButtonItem);
            this.PaperRibbonPageGroup.ItemLinks.Add(this.Plantilla06barButtonItem);
            this.PaperRibbonPageGroup.ItemLinks.Add(this.EnviarbarButtonItem);
            this.PaperRibbonPageGroup.Name = "PaperRibbonPageGroup";
            this.PaperRibbonPageGroup.Text = "Docto de Pago39";
            //
            // Template check boxes: one template per row
            //
            this.Plantilla2repositoryItemCheckEdit.CheckedChanged += new EventHandler(this.Plantilla2repositoryItemCheckEdit_CheckedChanged);
            this.Plantilla3repositoryItemCheckEdit.CheckedChanged += new EventHandler(this.Plantilla3repositoryItemCheckEdit_CheckedChanged);
            this.Plantilla4repositoryItemCheckEdit.CheckedChanged += new EventHandler(this.Plantilla4repositoryItemCheckEdit_CheckedChanged);
            this.Plantilla5repositoryItemCheckEdit.CheckedChanged += new EventHandler(this.Plantilla5repositoryItemCheckEdit_CheckedChanged);
            this.Plantilla6repositoryItemCheckEdit.CheckedChanged += new EventHandler(this.Plantilla6repositoryItemCheckEdit_CheckedChanged);
            this.ReporteComparativogridControl.RepositoryItems.AddRange(new RepositoryItem[] { this.Plantilla2repositoryItemCheckEdit, this.Plantilla3repositoryItemCheckEdit,
                this.Plantilla4repositoryItemCheckEdit, this.Plantilla5repositoryItemCheckEdit, this.Plantilla6repositoryItemCheckEdit });
            RepositoryItem[] editors = { null, null, this.Plantilla2repositoryItemCheckEdit, this.Plantilla3repositoryItemCheckEdit, this.Plantilla4repositoryItemCheckEdit,
                this.Plantilla5repositoryItemCheckEdit, this.Plantilla6repositoryItemCheckEdit };
            //
            // ReporteComparativogridView, grouped by supplier
            //
            for (int i = 0; i < ReportColumns.Length; i++)
            {
                GridColumn column = new GridColumn { FieldName = ReportColumns[i], Name = "col" + ReportColumns[i], Caption = ReportColumns[i], Visible = true, VisibleIndex = i };
                if (ReportColumns[i].StartsWith("Plantilla"))
                    column.ColumnEdit = editors[int.Parse(ReportColumns[i].Substring(9))];
                if (ReportColumns[i] == "NumeroProveedor")
                    column.GroupIndex = 0;
                this.ReporteComparativogridView.Columns.Add(column);
            }
            this.ReporteComparativogridControl.Dock = DockStyle.Fill;
            this.ReporteComparativogridControl.MainView = this.ReporteComparativogridView;
            this.ReporteComparativogridControl.Name = "ReporteComparativogridControl";
            this.ReporteComparativogridControl.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { this.ReporteComparativogridView });
            this.ReporteComparativogridView.GridControl = this.ReporteComparativogridControl;
            this.ReporteComparativogridView.Name = "ReporteComparativogridView";
            this.ReporteComparativogridView.OptionsBehavior.AutoExpandAllGroups = true;
            this.ReporteComparativogridView.RowCellStyle += new RowCellStyleEventHandler(this.ReporteComparativogridView_RowCellStyle);
            //
            // xANP100017
            //
            this.ClientPanel.Controls.Add(this.ReporteComparativogridControl);
            this.Name = "xANP100017";
            this.Text = "Seguimiento de Doctos de Pago39";
            this.Load += new EventHandler(this.xANP100017_Load);
            ((System.ComponentModel.ISupportInitialize)(this.ReporteComparativogridView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ReporteComparativogridControl)).EndInit();
        }
    }
}
