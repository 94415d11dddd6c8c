/*
 * Exercises the xANC110012 screen and a report class reached by reflection, after signing in
 * through Settings.SignIn. One test points the licence service proxy at a local endpoint and
 * checks that both Espirit buttons raise the refusal. Another widens a grid column and reads the
 * layout file saved for the chosen origin. The third inserts payment complement rows, answers the
 * save dialog through Screens.Answering, and reads the Excel file back. Complemento seeds the rows
 * and All walks a dialog's controls.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AuditaNET.Forms;
using AuditaNET.Forms.Paper;
using DevExpress.XtraBars;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer.Paper;
using CLS_FieldValues = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues;
using LORVAVEX.PROCNASA;
using LORVAVEX.PROCNASA.BusinessLayer;
using LORVAVEX.PROCNASA.DataAccess;
using Xunit;

namespace LORVAVEX.Tests.AuditaNET
{
    /// <summary>
    /// The AuditaNET screens, opened as the satellite opens them, behind the licence check.
    /// </summary>
    [Collection("AuditaNET")]
    public class AuditaNETTests
    {
        public AuditaNETTests()
        {
            // xUnit builds a new instance for every test, so sign-in runs before each one.
            Settings.SignIn();
        }

        /// <summary>
        /// Both exports to Espirit look the Espirit database up in the licence service first; the
        /// service refuses, so they stop there with its message and nothing is exported.
        /// </summary>
        [Fact]
        public void EspiritExportsStopAtTheLicenceServiceRefusal()
        {
            // The program's client on this machine's stand-in (a test host reads no program settings).
            CLS_LicenseServiceProxy.ServiceFactory = () => new LORVAVEX.MINETRA.Satelites.Dalvatix.mx.com.minetra.www.Service {
                Url = "http://127.0.0.1:" + Environment.GetEnvironmentVariable("LICENSE_PORT") + "/Service.asmx" };
            using (xANC110012 form = new xANC110012())
            {
                form.CurrentSettings.IdEspirit = 7;
                form.Show();
                BarItem trabajadores = Screens.Field<BarItem>(form, "TrabajadoresEspiritbarButtonItem");
                BarItem recibos = Screens.Field<BarItem>(form, "ExportarEspiritbarButtonItem");
                // The receipts export starts disabled and stays disabled after the refused workers
                // export, so it is enabled by hand further down to reach its own licence lookup.
                Assert.False(recibos.Enabled);

                // The refusal reaches the test as a plain Exception thrown out of PerformClick,
                // carrying the service's message.
                Exception refusal = Assert.Throws<Exception>(() => trabajadores.PerformClick());
                Assert.Contains("Licencia rechazada", refusal.Message);
                Assert.False(recibos.Enabled);

                recibos.Enabled = true;
                Assert.Contains("Licencia rechazada", Assert.Throws<Exception>(() => recibos.PerformClick()).Message);
            }
        }

        /// <summary>
        /// A column of the master list widened by the user is kept in the layout of the origin shown.
        /// </summary>
        [Fact]
        public void GridLayoutIsKeptPerOrigin()
        {
            using (xANC110012 form = new xANC110012())
            {
                // The origin is set before Show, and the layout file read below is named after it:
                // xANC110012_Recibos de Nómina.xml.
                form.OrigenSeleccionado = "Recibos de Nómina";
                form.Show();
                Screens.Field<GridControl>(form, "ImportGrid1").DataSource = new List<LORVAVEX.MINETRA.Satelites.Dalvatix.Entity.CLS_gMaestraInfo> {
                    new LORVAVEX.MINETRA.Satelites.Dalvatix.Entity.CLS_gMaestraInfo { ID = 1, Origen = "Recibos de Nómina" } };

                // The width is written to the layout file without any explicit save call, since
                // the file is read right after this assignment.
                Screens.Field<GridControl>(form, "ImportGrid1").Controls.OfType<DataGridView>().Single().Columns["colOrigen"].Width = 222;

                string layout = Path.Combine(CLS_Config99.SettingsDirectory(), "Layouts", "prueba", "xANC110012_Recibos de Nómina.xml");
                Assert.Contains("Width=\"222\"", File.ReadAllText(layout));
            }
        }

        /// <summary>
        /// The month's payment complements of an issuer, by issue date and without the cancelled
        /// ones, are saved to the Excel file the user names.
        /// </summary>
        [Fact]
        public void PaymentComplementsReportIsSavedToExcel()
        {
            // A unique issuer RFC keeps rows left by other runs out of this report.
            string rfc = KioskoCore.KioskoModule.Unique("RFC");
            new CLS_ComplementosPagosSATBAL().GetRepSubPagosAnt("2024", "3", rfc, "N", "N");
            // Only U1 should reach the file: U2 is cancelled, U3 falls in April, and U4 has
            // another issuer, while the report date 2024-03-05 selects March 2024.
            Complemento(rfc, "U1", new DateTime(2024, 3, 4), false);
            Complemento(rfc, "U2", new DateTime(2024, 3, 20), true);
            Complemento(rfc, "U3", new DateTime(2024, 4, 1), false);
            Complemento("OTRO", "U4", new DateTime(2024, 3, 4), false);
            string file = Path.Combine(Path.GetTempPath(), rfc + ".xls");
            // CLS_InvoicesPagos is created by name from the assembly of xANC110012, and
            // ExportToExcelLineal is then invoked by reflection.
            object report = Activator.CreateInstance(typeof(xANC110012).Assembly.GetType("AuditaNET.Classes.CLS_InvoicesPagos"));

            Screens.Answering(() => report.GetType().GetMethod("ExportToExcelLineal").Invoke(report, new object[] { new DateTime(2024, 3, 5), rfc, "N", "N" }), dialog =>
            {
                List<Control> controls = All(dialog).ToList();
                // The file-name box is taken to be the ComboBox with empty text. When one is
                // found, the path is typed and Save is clicked; any other dialog is simply closed.
                ComboBox name = controls.OfType<ComboBox>().FirstOrDefault(c => c.Text == "");
                if (name != null)
                {
                    name.Text = file;
                    controls.OfType<Button>().Single(b => b.Text == "Save").PerformClick();
                }
                else
                    dialog.Close();
            });

            // The first sheet of the saved workbook is read back, and its UUID column must hold U1
            // alone.
            DataTable saved = CLS_Excel.GetExcelData(file).Tables[0];
            Assert.Equal(new[] { "U1" }, saved.Rows.Cast<DataRow>().Select(r => r["UUID"].ToString()));
        }

        /// <summary>
        /// Inserts one row into eAud_ComplementosPagos with both Fecha and FechaPago set to fecha
        /// and an amount of 100.
        /// </summary>
        private static void Complemento(string rfc, string uuid, DateTime fecha, bool cancelado)
        {
            LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook("eAud_ComplementosPagos", new List<CLS_FieldValues> {
                new CLS_FieldValues("UUID", uuid), new CLS_FieldValues("EmisorRFC", rfc), new CLS_FieldValues("Fecha", fecha), new CLS_FieldValues("FechaPago", fecha),
                new CLS_FieldValues("ImpPagado", 100m), new CLS_FieldValues("Cancelado", cancelado) }, null, GLOBAL.CONFIG.SystemConnectionString);
        }

        /// <summary>
        /// Walks depth-first, yielding each control before its own descendants, so controls nested
        /// inside panels of the dialog are found too.
        /// </summary>
        private static IEnumerable<Control> All(Control parent)
        {
            foreach (Control child in parent.Controls)
            {
                yield return child;
                foreach (Control inner in All(child))
                    yield return inner;
            }
        }
    }
}
