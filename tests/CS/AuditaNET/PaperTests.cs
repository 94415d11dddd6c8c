using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using AuditaNET.Forms.Paper;
using DevExpress.XtraBars;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer.Paper;
using LORVAVEX.PROCNASA;
using LORVAVEX.PROCNASA.DataAccess;
using Xunit;
using CLS_FieldValues = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues;
using Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions;

namespace LORVAVEX.Tests.AuditaNET
{
    /// <summary>
    /// The follow-up of the suppliers' payment documents (xANP100017) on the rows of its book, which
    /// each test fills with its own.
    /// </summary>
    [Collection("AuditaNET")]
    public class PaperTests : IDisposable
    {
        private readonly xANP100017 Form;
        private readonly List<Action> Ticks = new List<Action>();
        private readonly GridView View;

        public PaperTests()
        {
            Settings.SignIn();
            new CLS_ReporteComparativoPaper_BAL().GetReporteComparativo();
            SqlHelper.ExecuteNonQuery("DELETE FROM ePaper_ReporteComparativo", GLOBAL.CONFIG.SystemConnectionString);
            Form = new xANP100017();
            View = Screens.Field<GridView>(Form, "ReporteComparativogridView");
        }

        public void Dispose()
        {
            Form.Dispose();
        }

        /// <summary>
        /// A payment document's row in the book; the template and Notificar are ticked on the screen once
        /// it shows it.
        /// </summary>
        private void Row(string docto, string status, int vencimiento, string factura, string proveedor = "P1", string correo = "proveedor@example.com", int plantilla = 0, bool notificar = false, string contactos = "")
        {
            object[] values = { docto, status, vencimiento, new DateTime(2024, 3, 1), new DateTime(2024, 3, 15), "PL1", proveedor, "Proveedor " + proveedor, "RFC" + proveedor,
                factura, "MXN", 116.5, 116.5, "UUID-" + factura, correo, contactos, "C100", "PC1" };
            string[] fields = { "DoctodePago39", "StatusP", "Vencimiento", "FechaRegistro", "FechaPago", "CCPlanta", "NumeroProveedor", "Nombre", "RFCProveedor", "Factura",
                "Moneda", "Monto", "MontoPagoFactura", "UUID", "PVCorreo", "ListaCorreos", "CompanyCode", "ProfitCenter" };
            Functions.InsertinBook("ePaper_ReporteComparativo", fields.Select((f, i) => new CLS_FieldValues(f, values[i])).ToList(), null, GLOBAL.CONFIG.SystemConnectionString);
            if (plantilla > 0)
                Ticks.Add(() => Of(factura)["Plantilla" + plantilla] = true);
            if (notificar)
                Ticks.Add(() => Of(factura)["Notificar"] = true);
        }

        private void Show()
        {
            Form.Show();
            Application.DoEvents();
            Ticks.ForEach(tick => tick());
        }

        private int Handle(string factura)
        {
            return Enumerable.Range(0, View.DataRowCount).Single(h => View.GetRowCellValue(h, "Factura").ToString() == factura);
        }

        private void Check(string factura)
        {
            View.SetRowCellValue(Handle(factura), "CheckMarkSelection", true);
        }

        private DataRow Of(string factura)
        {
            return ((DataTable)Screens.Field<GridControl>(Form, "ReporteComparativogridControl").DataSource).Rows.Cast<DataRow>().Single(r => r["Factura"].ToString() == factura);
        }

        private void Click(string item, Action<Form> answer = null)
        {
            Screens.Answering(() => Screens.Field<BarItem>(Form, item).PerformClick(), answer);
        }

        /// <summary>
        /// Marking with no row checked says so; marking a checked row marks every valid or rejected row
        /// of its payment document to be notified, and no other row; the check marks are then cleared.
        /// </summary>
        [Fact]
        public void MarkingARowMarksItsPaymentDocumentToNotify()
        {
            Row("D1", "V", 12, "F1");
            Row("D1", "R", 12, "F2");
            Row("D1", "C", 12, "F3");
            Row("D2", "V", 12, "F4");
            Show();
            string message = null;
            Click("MarcarbarButtonItem", dialog => { message = Screens.Field<string>(dialog, "msgbox_text"); dialog.Close(); });
            Assert.Equal("No se ha seleccionado ningun complemento", message);
            Check("F1");

            Click("MarcarbarButtonItem");

            Assert.Equal(new[] { true, true, false, false }, new[] { "F1", "F2", "F3", "F4" }.Select(f => (bool)Of(f)["Notificar"]));
            Assert.Equal(0, Screens.Field<LORVAVEX.MINETRA.WinForms.Common.GridCheckMarksSelection>(Form, "TempGridCheckMarkSelection").SelectedCount);
        }

        /// <summary>
        /// Template 6 goes to the rows of the checked payment document due in 10 days or more, and a
        /// row neither valid nor rejected loses its template; a template checked in a row goes to its
        /// document's rows when their due days fit it, leaving them one template each.
        /// </summary>
        [Fact]
        public void TemplatesAreChosenOnePerRow()
        {
            Row("D1", "V", 12, "F1", plantilla: 2);
            Row("D1", "R", 15, "F2");
            Row("D1", "C", 12, "F3", plantilla: 1);
            Row("D2", "V", 8, "F4", plantilla: 6);
            Row("D2", "R", 8, "F5");
            Show();
            Check("F1");

            Click("Plantilla06barButtonItem");

            Assert.True((bool)Of("F1")["Plantilla6"] && (bool)Of("F2")["Plantilla6"] && !(bool)Of("F1")["Plantilla2"]);
            Assert.Empty(Enumerable.Range(1, 6).Where(i => (bool)Of("F3")["Plantilla" + i]));

            DataGridView table = Screens.Field<GridControl>(Form, "ReporteComparativogridControl").Controls.OfType<DataGridView>().Single();
            View.FocusedRowHandle = Handle("F4");
            table.Rows[Handle("F4")].Cells["colPlantilla3"].Value = true;

            Assert.True((bool)Of("F4")["Plantilla3"] && (bool)Of("F5")["Plantilla3"]);
            Assert.False((bool)Of("F4")["Plantilla6"]);
        }

        /// <summary>
        /// Each supplier whose payment document is marked with an escalation template gets one
        /// notification, with the contacts of its level in copy, the amount in words, the invoices paid
        /// and the rejected ones; it is kept in the outbox and reported as sent, and its rows are no
        /// longer marked, so sending again mails nothing.
        /// </summary>
        [Fact]
        public void NotificationGoesToTheSupplierWithTheEscalationContactsInCopy()
        {
            Settings.MailServer();
            Template("Plantilla 6", "Aviso de pago", "Pago de @monto (@letra) del @FechaPago.<br>@tabla<br>Errores: @Errores");
            new CLS_ContactosPaper_BAL().GetCorreos("", "", 0);
            if (new CLS_ContactosPaper_BAL().GetCorreos("C100", "PC1", 2).Count == 0)
            {
                Contact("C100", "PC1", 1, "comprador@example.com");
                Contact("C100", "PC1", 2, "gerente@example.com");
                Contact("C200", "PC1", 1, "otro@example.com");
            }
            string docto = KioskoCore.KioskoModule.Unique("D"), otro = KioskoCore.KioskoModule.Unique("D");
            Row(docto, "V", 12, "F9");
            Row(docto, "R", 12, "F10");
            Row(otro, "V", 12, "F12", proveedor: "P2", correo: "proveedor2@example.com");
            Show();
            Check("F9");
            Check("F12");
            Click("Plantilla06barButtonItem");
            Click("MarcarbarButtonItem");
            DataTable outcome = null;

            Click("EnviarbarButtonItem", dialog =>
            {
                if (dialog is xANP100021 errores) outcome = ((DataTable)errores.ErroresgridControl.DataSource).Copy();
                dialog.Close();
            });

            Assert.Equal(new[] { "Correo Enviado", "Correo Enviado" }, outcome.Rows.Cast<DataRow>().Select(r => r["Estatus"].ToString()));
            Assert.Contains("To: proveedor2@example.com", Settings.Mails().Single(m => m.Contains(otro)));
            string mail = Settings.Mails().Single(m => m.Contains(docto));
            Assert.Contains("To: proveedor@example.com", mail);
            Assert.Contains("comprador@example.com, gerente@example.com", mail);
            Assert.DoesNotContain("otro@example.com", mail);
            Assert.Contains("CIENTO DIECISÉIS PESOS 50/100 M.N.", mail);
            Assert.Contains("<TD>F9</TD>", mail);
            Assert.Contains("Factura F10", mail);
            Assert.Equal("comprador@example.com;gerente@example.com;", SqlHelper.ExecuteScalar("SELECT DestinatarioCC FROM ePaper_OutBox WHERE DoctoPago39 = '" + docto + "'", GLOBAL.CONFIG.SystemConnectionString));

            Assert.False((bool)Of("F9")["Notificar"] || (bool)Of("F10")["Notificar"]);
            Click("EnviarbarButtonItem");
            Assert.Single(Settings.Mails(), m => m.Contains(docto));
            Assert.Single(Settings.Mails(), m => m.Contains(otro));
            Assert.Equal(1, Convert.ToInt32(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM ePaper_OutBox WHERE DoctoPago39 = '" + docto + "'", GLOBAL.CONFIG.SystemConnectionString)));
        }

        /// <summary>
        /// Templates 1 and 2 go to the supplier only: without its address nothing is sent and the
        /// outcome says so.
        /// </summary>
        [Fact]
        public void SupplierOnlyTemplateWithoutSupplierAddressIsNotSent()
        {
            Settings.MailServer();
            Template("Plantilla 2", "Recordatorio", "@tabla");
            string docto = KioskoCore.KioskoModule.Unique("D");
            Row(docto, "V", 6, "F11", correo: "", plantilla: 2, notificar: true);
            Show();
            DataTable outcome = null;

            Click("EnviarbarButtonItem", dialog =>
            {
                if (dialog is xANP100021 errores) outcome = ((DataTable)errores.ErroresgridControl.DataSource).Copy();
                dialog.Close();
            });

            DataRow result = outcome.Rows.Cast<DataRow>().Single();
            Assert.Equal("Correo no Enviado", result["Estatus"].ToString());
            Assert.Equal("El Proveedor no posee Email.", result["Mensaje"].ToString());
            Assert.DoesNotContain(Settings.Mails(), m => m.Contains(docto));
        }

        /// <summary>
        /// A supplier-only template goes to the supplier's address even when its first row lists
        /// escalation contacts.
        /// </summary>
        [Fact]
        public void SupplierOnlyTemplateLeavesTheListedContactsOut()
        {
            Settings.MailServer();
            Template("Plantilla 2", "Recordatorio", "@tabla");
            string docto = KioskoCore.KioskoModule.Unique("D");
            Row(docto, "V", 6, "F13", correo: "proveedor3@example.com", plantilla: 2, notificar: true, contactos: "jefe@example.com");
            Show();

            Click("EnviarbarButtonItem");

            string mail = Settings.Mails().Single(m => m.Contains(docto));
            Assert.Contains("To: proveedor3@example.com", mail);
            Assert.DoesNotContain("jefe@example.com", mail);
        }

        /// <summary>
        /// When a send stops at a supplier's address that can't be mailed, sending again mails only
        /// what is still marked: the notification already sent is not sent twice.
        /// </summary>
        [Fact]
        public void SendingAgainAfterAFailedSendDoesNotRepeatWhatWasSent()
        {
            Settings.MailServer();
            Template("Plantilla 2", "Recordatorio", "@tabla");
            string docto = KioskoCore.KioskoModule.Unique("D"), otro = KioskoCore.KioskoModule.Unique("D");
            Row(docto, "V", 6, "F14", plantilla: 2, notificar: true);
            Row(otro, "V", 6, "F15", proveedor: "P2", correo: "proveedor2.example.com", plantilla: 2, notificar: true);
            Show();
            List<string> messages = new List<string>();
            Action<Form> answer = dialog => { messages.Add(Screens.Field<string>(dialog, "msgbox_text")); dialog.Close(); };

            Click("EnviarbarButtonItem", answer);
            Click("EnviarbarButtonItem", answer);

            Assert.Equal(2, messages.Count(m => m.Contains("CLS_Email.SendEmailMessage:")));
            Assert.Single(Settings.Mails(), m => m.Contains(docto));
        }

        /// <summary>
        /// The contact template takes the supplier's name and number.
        /// </summary>
        [Fact]
        public void ContactTemplateTakesTheSuppliersNameAndNumber()
        {
            Template("Templete Paper 02", "Contacto", "Estimado @NombreProveedor (proveedor @NumeroProveedor)");

            Assert.Equal("Estimado Proveedor Uno (proveedor P-77)", Form.CreacionPlantallaContactos("Proveedor Uno", "P-77"));
        }

        /// <summary>
        /// The status cell of a rejected row is painted in its colour.
        /// </summary>
        [Fact]
        public void RejectedStatusIsColoured()
        {
            Row("D1", "R", 12, "F1");
            Show();
            DataGridView table = Screens.Field<GridControl>(Form, "ReporteComparativogridControl").Controls.OfType<DataGridView>().Single();
            Rectangle cell = table.GetCellDisplayRectangle(table.Columns["colStatusP"].Index, Handle("F1"), false);
            table.ClearSelection();

            using (Bitmap picture = new Bitmap(table.Width, table.Height))
            {
                table.DrawToBitmap(picture, new Rectangle(0, 0, table.Width, table.Height));
                Assert.Equal(Color.LightCoral.ToArgb(), picture.GetPixel(cell.X + cell.Width / 2, cell.Y + cell.Height / 2).ToArgb());
            }
        }

        private static void Template(string name, string subject, string body)
        {
            CLS_EmailTemplate templates = new CLS_EmailTemplate();
            if (templates.GetEmailTemplate(name) == null)
                templates.Save(new CLS_EmailTemplateInfo { Name = name, DisplayName = name, EmailSender = "pagos@example.com", Subject = subject, Body = body });
        }

        private static void Contact(string companyCode, string profitCenter, int nivel, string correo)
        {
            Functions.InsertinBook("ePaper_Contactos", new List<CLS_FieldValues> { new CLS_FieldValues("CompanyCode", companyCode), new CLS_FieldValues("ProfitCenter", profitCenter),
                new CLS_FieldValues("Nivel", nivel), new CLS_FieldValues("Correo", correo) }, null, GLOBAL.CONFIG.SystemConnectionString);
        }
    }
}
