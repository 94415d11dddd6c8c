/*
 * These tests install and exercise the KioskoNet module against the configured databases.
 * KioskoModule is the shared fixture: it signs in, runs the module install once per test class
 * that uses it, and supplies the connection string and unique keys. NewDocument writes rows into
 * any book by field name, and both test classes use it to seed data. The tests cover the install
 * itself (books, templates, report, menu), invoices, issuers, vouchers, the welcome mail, imported
 * tickets, the general configuration and payment methods. All of them share the database, so keys
 * come from Unique.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects;
using LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;
using LORVAVEX.PROCNASA;
using LORVAVEX.PROCNASA.DataAccess;
using Xunit;
using Functions = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions;
using CLS_FieldValues = LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.CLS_FieldValues;

namespace LORVAVEX.Tests.KioskoCore
{
    /// <summary>
    /// The KioskoNet module installed once, as the launcher does (CLS_KioskoNet).
    /// </summary>
    public class KioskoModule
    {
        /// <summary>
        /// Signing in must come first. The install reads the connection strings from the
        /// GLOBAL.CONFIG that SignIn loads.
        /// </summary>
        public KioskoModule()
        {
            Settings.SignIn();
            new CLS_KioskoNet().ExecuteAssemblyBookStructure();
        }

        public static string Cs => GLOBAL.CONFIG.SystemConnectionString;

        /// <summary>
        /// For example, Unique("T") gives "T" followed by the first eight characters of a new GUID
        /// in uppercase hex.
        /// </summary>
        public static string Unique(string prefix) => prefix + Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant();
    }

    /// <summary>
    /// Shares the "Kiosko" collection with the digitizer tests.
    /// </summary>
    [Collection("Kiosko")]
    public class KioskoTests : IClassFixture<KioskoModule>
    {
        public KioskoTests(KioskoModule module)
        {
            Settings.SignIn();
        }

        private static string Cs => KioskoModule.Cs;

        /// <summary>
        /// The module as a launcher runs it: its books, reports, mail templates, scripts and the
        /// KioskoNet menu are there, and installing it again adds no second menu or report.
        /// </summary>
        [Fact]
        public void InstallingTheModuleCreatesItsBooksReportsTemplatesAndMenu()
        {
            CLS_KioskoNet module = new CLS_KioskoNet();
            Assert.Equal("KioskoNet", module.GetAssemblyName());
            List<string> books = module.GetDefaultBookStruct().Select(b => b.Book.Name).ToList();
            Assert.Contains("eKioskoFactura", books);
            Assert.Contains("Digital_Documentos", books);

            // Runs the install a second time after the fixture's run. The single-report and
            // single-menu checks below show that repeating it adds nothing.
            module.ExecuteAssemblyBookStructure();

            CLS_Book registry = new CLS_Book { ConnectionString = Cs };
            // Each book must be registered with a positive id. The book's name is the assertion
            // message, so a failure names the missing book.
            foreach (string book in new[] { "eKioskoFactura", "eKioskoEmisor", "eKioskoGeneralCfg", "eClient", "eEndUser", "Digital_Config", "Digital_DoctosTipos", "Digital_Documentos", "Digital_Notes" })
                Assert.True(registry.GetId(book) > 0, book);
            Assert.NotNull(new CLS_EmailTemplate { ConnectionString = Cs }.GetEmailTemplate(CLS_EndUserBAL.WelcomeUserKioskoEmail));
            Assert.NotNull(new CLS_EmailTemplate { ConnectionString = Cs }.GetEmailTemplate(CLS_FacturaBAL.KioskoFacturaSended));
            Assert.Equal(1, Convert.ToInt32(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM dbCONF_REPORTES WHERE Name = 'TicketsKiosko'", Cs)));
            // Querying the view with a contact id that matches nothing checks that the view exists
            // and answers with zero rows.
            Assert.Equal(0, SqlHelper.ExecuteDatatable("SELECT * FROM uvwKioskoFactura WHERE IdContacto = -1", Cs).Rows.Count);

            CLS_MENU menu = new CLS_MENU();
            // Exactly one top-level entry (ParentId 0) named KioskoNet may exist after two
            // installs.
            List<CLS_MenuInfo> top = menu.FindBy(new CLS_MenuInfo { ParentId = 0, OptionName = "KioskoNet" });
            Assert.Single(top);
            // The four submenus are compared in order, not as a set.
            Assert.Equal(new[] { "Configuración", "Operación", "Reportes", "Procesos" }, menu.FindBy(new CLS_MenuInfo { ParentId = top[0].Id }).Select(m => m.OptionName));
            int operacion = menu.FindBy(new CLS_MenuInfo { ParentId = top[0].Id, OptionName = "Operación" })[0].Id;
            // The menu lives in the Estuder database, so this query uses that connection string.
            // The "Factura Kiosko" option must target the invoice book's id.
            Assert.Equal(registry.GetId("eKioskoFactura"), Convert.ToInt32(SqlHelper.ExecuteScalar(
                "SELECT TargetId FROM dbMenu WHERE ParentId = " + operacion + " AND OptionName = 'Factura Kiosko'", GLOBAL.CONFIG.EstuderConnectionString)));
        }

        /// <summary>
        /// Takes alternating field names and values. For example, ("eClient", "RFC", rfc,
        /// "RazonSocial", "x") gives two field values. An odd count throws at NameValues[i + 1],
        /// and a name that is not a string throws at the cast. The result of InsertinBook is used
        /// by the callers as the new document's id.
        /// </summary>
        internal static int NewDocument(string Book, params object[] NameValues)
        {
            List<CLS_FieldValues> values = new List<CLS_FieldValues>();
            for (int i = 0; i < NameValues.Length; i += 2)
                values.Add(new CLS_FieldValues((string)NameValues[i], NameValues[i + 1]));
            return Functions.InsertinBook(Book, values, null, Cs);
        }

        /// <summary>
        /// An invoice of the kiosk is stored with its PDF attached and its long XML; saving the same
        /// merchant and control number again updates it, and the contact's list shows it once.
        /// </summary>
        [Fact]
        public void InvoicesAreSavedOncePerMerchantAndControlNumberWithTheirPdf()
        {
            string pdf = Path.Combine(Path.GetTempPath(), KioskoModule.Unique("factura") + ".pdf");
            File.WriteAllText(pdf, "%PDF-1.4 factura");
            // The returned id becomes the invoice's contact and the key for the list below.
            int contacto = NewDocument("eEndUser", "Name", "Ana", "EMAIL", "ana@example.com");
            CLS_FacturaInfo factura = new CLS_FacturaInfo
            {
                CveComercio = "T01", NoControl = KioskoModule.Unique("NC"), IdContacto = contacto, EmisorRFC = "AAA010101AAA", EmisorRazonSocial = "Emisor",
                ReceptorRFC = "XAXX010101000", ReceptorRazonSocial = "Público", Serie = "K", Folio = "7", Subtotal = 100m, IVA = 16m, Total = 116m,
                CFDXML = "<cfdi:Comprobante>" + new string('x', 6000) + "</cfdi:Comprobante>", PDFFileName = pdf
            };
            CLS_FacturaBAL bal = new CLS_FacturaBAL { ConnectionString = Cs };

            int id = bal.Save(factura);
            factura.Total = 232m;
            // Saving again with the same merchant and control number must return the same id and
            // update Total from 116 to 232.
            Assert.Equal(id, bal.Save(factura));

            CLS_FacturaInfo leida = bal.GetFacturaInfo(id);
            Assert.Equal(232m, leida.Total);
            Assert.Equal(factura.CFDXML, leida.CFDXML);
            DataTable lista = bal.GetAllInvoices(contacto);
            Assert.Single(lista.Rows);
            // The list row carries the contact's e-mail, taken from the contact document.
            Assert.Equal("ana@example.com", lista.Rows[0]["Email"].ToString());
            int bookId = new CLS_Book { ConnectionString = Cs }.GetId(CLS_FacturaBAL.BookName);
            // The attachment is keyed by the book id, "E", the header key Cve_enc of the saved
            // invoice and the field "PDF".
            int hdrId = Convert.ToInt32(SqlHelper.ExecuteScalar("SELECT Cve_enc FROM eKioskoFactura WHERE Num_doc = " + id, Cs));
            // Only the file name, without its directory, is expected to be stored.
            Assert.Equal(Path.GetFileName(pdf), new CLS_FileFieldAttachmentBAL { ConnectionString = Cs }.GetFileName(bookId, "E", hdrId, "PDF"));
        }

        /// <summary>
        /// A kiosk user sees the issued vouchers whose receptor is the RFC of the user's client.
        /// </summary>
        [Fact]
        public void UserSeesTheIssuedVouchersOfItsClient()
        {
            string rfc = KioskoModule.Unique("RFC");
            int cliente = NewDocument("eClient", "RFC", rfc, "RazonSocial", "Cliente del kiosko");
            // The user is linked to the client by ClientId. The vouchers are then matched through
            // that client's RFC.
            int usuario = NewDocument("eEndUser", "Name", "Luis", "ClientId", cliente);
            var comprobantes = new LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL { ConnectionString = Cs };
            comprobantes.Save(new LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo { NoControl = "N1", EmisorRFC = "AAA010101AAA", ReceptorRfc = rfc, FolioSeries = "A", FolioNumber = 10, Total = 50m });
            comprobantes.Save(new LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo { NoControl = "N2", EmisorRFC = "AAA010101AAA", ReceptorRfc = rfc, FolioSeries = "A", FolioNumber = 9, Total = 60m });
            // A voucher for another receptor, which the user must not see.
            comprobantes.Save(new LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_ComprobanteInfo { NoControl = "N3", EmisorRFC = "AAA010101AAA", ReceptorRfc = "OTRO", FolioSeries = "A", FolioNumber = 11 });

            DataTable tabla = new CLS_FacturaBAL { ConnectionString = Cs }.GetComprobantesByUsuarioKiosko(usuario);

            // N2 (folio 9) is expected before N1 (folio 10), which is the reverse of the order
            // they were saved.
            Assert.Equal(new[] { "N2", "N1" }, tabla.Rows.Cast<DataRow>().Select(r => r["NoControl"].ToString()));
        }

        /// <summary>
        /// An issuer is saved, found by its code, changed and deleted; one without its Dalvatix
        /// project is refused.
        /// </summary>
        [Fact]
        public void IssuersAreSavedFoundChangedAndDeleted()
        {
            CLS_EmisorBAL bal = new CLS_EmisorBAL { ConnectionString = Cs };
            string code = KioskoModule.Unique("E");
            CLS_EmisorInfo emisor = new CLS_EmisorInfo { Code = code, Name = "Tienda", DalvatixProjectId = 3, TempDirectory = Path.GetTempPath(), Serie = "K" };

            // The first save assigns the id. The second save, with a changed name, must return the
            // same id.
            emisor.Id = bal.save(emisor);
            Assert.True(emisor.Id > 0);
            emisor.Name = "Tienda centro";
            Assert.Equal(emisor.Id, bal.save(emisor));
            // The issuer is looked up by code here and by id after the delete, through two
            // overloads of GetEmisor.
            Assert.Equal("Tienda centro", bal.GetEmisor(code).Name);
            Assert.Single(bal.FindBy(new CLS_EmisorInfo { Code = code }));
            Assert.Equal(1, bal.Delete(emisor.Id));
            Assert.Null(bal.GetEmisor(emisor.Id));

            // With the Dalvatix project left unset, saving must throw a plain Exception with the
            // exact message checked below.
            Exception refused = Assert.Throws<Exception>(() => bal.save(new CLS_EmisorInfo { Code = code, Name = "Sin proyecto", TempDirectory = "/tmp", Serie = "K" }));
            Assert.Equal("CLS_EmisorBAL.Save: Debe especificar el proyecto de Dalvatix.", refused.Message);
        }

        /// <summary>
        /// The welcome mail goes to the new user through the client's mail server with the user's
        /// name and credentials in place of the template's fields.
        /// </summary>
        [Fact]
        public void WelcomeMailReachesTheNewUser()
        {
            // Points the client's mail server at the local SMTP sink before sending.
            Settings.MailServer();
            string user = KioskoModule.Unique("usr");
            CLS_EndUserBAL bal = new CLS_EndUserBAL();

            bal.SendWelcomeUserTemplate(new CLS_ContactUserInfo { Name = "Ana López", UserName = user, Password = "secreta", Email = "ana@example.com" },
                new CLS_ClientConfiguration().GetConfig());

            // Mails from earlier runs stay in the sink's folder, so the message is picked by the
            // unique user name.
            string mail = Settings.Mails().Single(m => m.Contains(user));
            Assert.Contains("To: ana@example.com", mail);
            // The name arrives HTML-encoded, with the accented letter as a numeric entity.
            Assert.Contains("Ana L&#243;pez", mail);
            Assert.Contains("- Bienvenido al sistema", mail);
            // No "{@" may remain, which shows every template field was replaced.
            Assert.DoesNotContain("{@", mail);
            // A null user must make the send throw.
            Assert.Throws<Exception>(() => bal.SendWelcomeUserTemplate(null, new CLS_EstuderConfigurationInfo()));
        }
        /// <summary>
        /// Tickets imported from a spreadsheet wait as interface operations under the issuer's RFC
        /// and their date: the kiosk finds one by its number, writes back its invoice, and only the
        /// others stay pending; one is deleted.
        /// </summary>
        [Fact]
        public void ImportedTicketsWaitAsInterfaceOperationsUntilInvoiced()
        {
            // One ticket comes with a client code and one without. Both keys are unique to this
            // run.
            string conCliente = KioskoModule.Unique("T"), sinCliente = KioskoModule.Unique("T");
            DataTable hoja = new DataTable("Tickets");
            foreach (string column in new[] { "tipo", "ticket", "importe", "fecha", "nombre", "ClaveCliente" })
                hoja.Columns.Add(column, column == "fecha" ? typeof(DateTime) : typeof(string));
            hoja.Rows.Add("01", conCliente, "116.5", new DateTime(2024, 1, 2), "Ana", "C1");
            hoja.Rows.Add("03", sinCliente, "50", new DateTime(2024, 1, 3), "", "");
            // A row whose ticket is a single space and whose date is null. The checks below
            // involve only the two real tickets.
            hoja.Rows.Add("", " ", "", null, "", "");
            string file = Path.Combine(Path.GetTempPath(), KioskoModule.Unique("tickets") + ".xlsx");
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(hoja, file);
            CLS_TicketBAL bal = new CLS_TicketBAL();

            // The out table lists only the imported tickets that came with client data.
            Assert.True(bal.ImportTicketsToKiosko(new CLS_EmisorInfo { Code = "KIO010101AB1", Serie = "K" }, file, out DataTable clientes));

            DataRow cliente = clientes.Rows.Cast<DataRow>().Single();
            // Its RFC column holds the issuer's code given to the import, next to the ticket
            // number.
            Assert.Equal(new[] { "KIO010101AB1", conCliente }, new[] { cliente["RFC"].ToString(), cliente["Ticket"].ToString() });
            var operacion = bal.GetGenericOperationInfo(conCliente, "K", "KIO010101AB1");
            // The amount was stored as the text "116.5" and must come back as a decimal.
            Assert.Equal(116.5m, operacion.TotalImporte);
            Assert.Equal("C1", operacion.Receptor.ClaveCliente);
            operacion.UUID = Guid.NewGuid().ToString();
            operacion.Receptor.Rfc = "XAXX010101000";
            // Writing back the UUID and the receptor RFC marks the ticket as invoiced. A lookup by
            // ticket number alone then sees the new RFC.
            Assert.True(bal.UpdateDalvatixInfo(operacion));
            Assert.Equal("XAXX010101000", bal.GetGenericOperationInfo(conCliente).Receptor.Rfc);
            // Over the range that covers both tickets' days, only the ticket without an invoice
            // stays pending.
            List<string> pendientes = bal.GetNonProcessedTicketsTable(new DateTime(2024, 1, 2), new DateTime(2024, 1, 3)).Rows.Cast<DataRow>().Select(r => r["NODECONTROL"].ToString()).ToList();
            Assert.Contains(sinCliente, pendientes);
            Assert.DoesNotContain(conCliente, pendientes);
            // A range that ends on the first ticket's day leaves out the second ticket, which is
            // dated a day later.
            Assert.DoesNotContain(sinCliente, bal.GetNonProcessedTicketsTable(new DateTime(2024, 1, 2), new DateTime(2024, 1, 2)).Rows.Cast<DataRow>().Select(r => r["NODECONTROL"].ToString()));
            // Deleting by the operation's id must affect one row, after which the lookup returns
            // null.
            Assert.Equal(1, bal.DeleteTicket(bal.GetGenericOperationInfo(sinCliente).Id));
            Assert.Null(bal.GetGenericOperationInfo(sinCliente));
        }

        /// <summary>
        /// A spreadsheet without one of the required columns is refused, naming it, and nothing is
        /// imported; a ticket number is required to look an operation up.
        /// </summary>
        [Fact]
        public void TicketSheetWithoutARequiredColumnIsRefused()
        {
            string ticket = KioskoModule.Unique("T");
            DataTable hoja = new DataTable("Tickets");
            // The sheet has no "fecha" column, which the import requires.
            foreach (string column in new[] { "tipo", "ticket", "importe", "nombre" })
                hoja.Columns.Add(column);
            hoja.Rows.Add("01", ticket, "10", "Ana");
            string file = Path.Combine(Path.GetTempPath(), KioskoModule.Unique("tickets") + ".xlsx");
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(hoja, file);
            CLS_TicketBAL bal = new CLS_TicketBAL();

            Exception refused = Assert.Throws<Exception>(() => bal.ImportTicketsToKiosko(new CLS_EmisorInfo { Serie = "K" }, file, out DataTable clientes));

            // The message names the missing column in brackets.
            Assert.Equal("El archivo no contiene la estructura valida. [fecha]", refused.Message);
            // The refused import must leave no operation for its ticket.
            Assert.Null(bal.GetGenericOperationInfo(ticket));
            // An empty ticket number must throw instead of returning null.
            Assert.Throws<Exception>(() => bal.GetGenericOperationInfo(""));
        }

        /// <summary>
        /// The ticket-reading rules are read from the general configuration book.
        /// </summary>
        [Fact]
        public void GeneralConfigurationGivesTheTicketReadingRules()
        {
            CLS_GeneralConfigDAL dal = new CLS_GeneralConfigDAL();
            // Seeds the configuration only when the book has no document yet.
            if (dal.GetDocumentNumber() == 0)
                NewDocument(CLS_GeneralConfigDAL.BookName, "TicketMask", "CCCCTTTTTTIIIIIIII", "RemoveTicketLeftZeros", 1, "ComercioCharacterStart", 1, "ComercioCharacterLength", 4,
                    "TicketCharacterStart", 5, "TicketCharacterLength", 6, "TotalCharacterStart", 11, "TotalCharacterLength", 8, "ShowInvoiceAfterGeneration", 0);

            CLS_GeneralConfigInfo info = dal.GetGeneralConfigInfo();

            Assert.Equal("CCCCTTTTTTIIIIIIII", info.TicketMask);
            Assert.True(info.RemoveTicketLeftZeros);
            Assert.False(info.ShowInvoiceAfterGeneration);
            Assert.Equal(new[] { 1, 4, 5, 6, 11, 8 }, new[] { info.ComercioCharacterStart, info.ComercioCharacterLength, info.TicketCharacterStart,
                info.TicketCharacterLength, info.TotalCharacterStart, info.TotalCharacterLength });
        }

        /// <summary>
        /// The payment methods list leaves out the deleted ones.
        /// </summary>
        [Fact]
        public void PaymentMethodsLeaveOutTheDeletedOnes()
        {
            // Each key is cut to eight characters: the prefix plus the first seven hex characters.
            string clave = KioskoModule.Unique("M").Substring(0, 8), borrada = KioskoModule.Unique("B").Substring(0, 8);
            // The row with the negative NUM_DOC stands for a deleted method, which the list must
            // leave out.
            SqlHelper.ExecuteNonQuery("INSERT INTO eMetodoDePago (NUM_DOC, Clave, Descripcion) VALUES (1, '" + clave + "', 'Efectivo'), (-2, '" + borrada + "', 'Cheque')", Cs);

            List<string> claves = new CLS_MetodoPagoDAO { ConnectionString = Cs }.GetMetodos().Rows.Cast<DataRow>().Select(r => r["Clave"].ToString()).ToList();

            Assert.Contains(clave, claves);
            Assert.DoesNotContain(borrada, claves);
        }
    }
}
