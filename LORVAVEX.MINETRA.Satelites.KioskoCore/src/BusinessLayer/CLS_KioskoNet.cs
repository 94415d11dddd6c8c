/*
 * Registers the kiosk satellite with the host framework by overriding the assembly hooks of
 * CLS_AssemblyStructure: fixed name, description and icon, an empty URL, the list of book
 * structures the module needs, and a setup routine. ExecuteAssemblyBookStructure runs the base
 * setup first and then a fixed chain of checks: mail templates, a column type change, the ticket
 * table, SQL scripts, reports, and finally the menu tree. The menu is built only once, when no
 * top-level entry with the assembly name exists yet.
 */
using System;
using System.Collections.Generic;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using System.Drawing;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks;


namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    public class CLS_KioskoNet:CLS_AssemblyStructure
    {
        /// <summary>
        /// Every book structure, menu item and menu option below is tagged with this name, and
        /// VerifyKioskoMenu looks for a root menu entry by it, so changing it makes the menu look
        /// missing and causes a new tree to be built.
        /// </summary>
        private const string m_AssemblyName = "KioskoNet";
        private const string m_AssemblyDescription = "Sistema de reimpresion y resguardo de facturas.";
        private const string m_DefaultKioskoNetExe = "KioskoNet.exe";


        public override string GetAssemblyName()
        {
            return m_AssemblyName;
        }
        public override string GetAssemblyDescription()
        {
            return m_AssemblyDescription;
        }
        public override Image GetAssemblyIcon()
        {
            return LORVAVEX.MINETRA.Satelites.KioskoCore.Properties.Resources.kioskonet_02;
        }
        /// <summary>
        /// The kiosk module publishes no URL, so callers get an empty string rather than null.
        /// </summary>
        public override string GetAssemblyUrl()
        {
            return "";
        }

        /// <summary>
        /// Builds the structures from each business object, passing the assembly name as owner. The
        /// list always has 11 entries: six from the general, client, end-user, issuer, kiosk
        /// invoice and document BALs, plus five from the digitizer. Add runs once per call even if
        /// a call returns null.
        /// </summary>
        public override List<CLS_BookStructure>GetDefaultBookStruct()
        {
 
            List<CLS_BookStructure> lReturn = new List<CLS_BookStructure>();


            CLS_GeneralConfigBAL ReporteBAL = new CLS_GeneralConfigBAL();
            lReturn.Add(ReporteBAL.GetBookStructure(m_AssemblyName));

            Client lClient = new Client();
            lReturn.Add(lClient.GetClientsBookStructure(m_AssemblyName));

            EndUser lEndUser = new EndUser();
            lReturn.Add(lEndUser.GetEndUserBookStructure(m_AssemblyName));
     
            CLS_EmisorBAL CLS_EmisorBAL = new CLS_EmisorBAL();
            lReturn.Add(CLS_EmisorBAL.GetBookStructure(m_AssemblyName));
            // The local variable has the same name as its type, so the declaration uses the full
            // namespace to name the kiosk invoice BAL.
            LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.CLS_FacturaBAL CLS_FacturaBAL = new CLS_FacturaBAL();
            lReturn.Add(CLS_FacturaBAL.GetBookStructure(m_AssemblyName));

            // The general document structure comes from the purchasing satellite's BAL but is
            // still registered under the kiosk assembly name.
            Satelites.ComprasCore.BusinessLayer.CLS_DocumentoGeneralBAL DocumentoGeneralBAL = new Satelites.ComprasCore.BusinessLayer.CLS_DocumentoGeneralBAL();
            lReturn.Add(DocumentoGeneralBAL.GetBookStructure(m_AssemblyName));

            //Digitalizador

            LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures.CLS_Digitalizador lDigitalizador = new Dalvatix.BusinessLayer.AssemblyStructures.CLS_Digitalizador(m_AssemblyName);
            lReturn.Add(lDigitalizador.GetDigitalConfiguracionBookStructure(m_AssemblyName));
            lReturn.Add(lDigitalizador.GetDigitalDocumentosBookStructure(m_AssemblyName));
            lReturn.Add(lDigitalizador.GetDocumentosPadreBookStructure(m_AssemblyName));
            lReturn.Add(lDigitalizador.GetNotasObservacionesBookStructure(m_AssemblyName));
            lReturn.Add(lDigitalizador.GetTipoDocumentosBookStructure(m_AssemblyName));

            return lReturn;
        }
        /// <summary>
        /// The base setup runs first and its return value is passed back unchanged. No try block
        /// wraps the later steps, so an exception in any of them ends the method before the menu
        /// step.
        /// </summary>
        public override int ExecuteAssemblyBookStructure()
        {
            int lreturn = base.ExecuteAssemblyBookStructure();

            CLS_EndUserBAL lEndUserBAL = new CLS_EndUserBAL();
            lEndUserBAL.VerifyWelcomeUserTemplate();

            CLS_FacturaBAL lFacturaBAL = new CLS_FacturaBAL();
            lFacturaBAL.VerifyKioskoOrderSendedTemplate();

            // A second CLS_FacturaBAL instance runs the CFDXML column change on the invoice header
            // table.
            CLS_FacturaBAL lTablaTemporalFacturaBAL = new CLS_FacturaBAL();
            lTablaTemporalFacturaBAL.AlterTableFieldCFDXML();

            CLS_TicketBAL lTicketBAL = new CLS_TicketBAL();
            lTicketBAL.VerifyTicketTable();

            DataLayer.CLS_KioskoNet lDataLayer = new LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.CLS_KioskoNet();
            // The scripts run against the connection string in the global configuration.
            lDataLayer.ExecuteSpecificScripts(LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString);

            CLS_BasicReportsBAL.CreateKioskoReports();

            // The menu comes last, after the report step, because its report options look up
            // report ids by name.
            VerifyKioskoMenu();

            return lreturn;
        }
        /// <summary>
        /// Errors are written to the console and not rethrown. A failure here does not change the
        /// value returned by ExecuteAssemblyBookStructure.
        /// </summary>
        private void VerifyKioskoMenu()
        {
            try
            {
                CLS_MenuInfo lMenuInfo = new CLS_MenuInfo();
                lMenuInfo.OptionName = m_AssemblyName;
                lMenuInfo.ParentId = 0;
                CLS_MENU lDataLayer = new CLS_MENU();

                // The lookup matches a root entry (ParentId 0) whose option name is the assembly
                // name.
                List<LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo> lMenuItems = lDataLayer.FindBy(lMenuInfo);

                // Any existing root entry skips the whole block. A new option added below reaches
                // only installations that have no kiosk root yet, and a tree left half-built by an
                // exception is not completed on later runs.
                if ((lMenuItems == null) || (lMenuItems.Count == 0))
                {
                    //La primera vez si no existe el menu general del satelite, lo agrega, y se obtienen los demás datos para los submenús.

                    CLS_ReportBAL BLReportes = new CLS_ReportBAL();
                    // The returned id of the root becomes the parent of the four submenus:
                    // Configuración, Operación, Reportes and Procesos.
                    int lStaticParentId = lDataLayer.CreateMenuItem(0, m_AssemblyName, "", m_AssemblyName);
                    CLS_Book lBook = new CLS_Book();

                    //Menú de configuración
                    int lParentId = lDataLayer.CreateMenuItem(lStaticParentId, "Configuración", "", m_AssemblyName);
                    // EXE options start KioskoNet.exe with the given argument string; the Format
                    // call returns the file name unchanged. Each option under a submenu uses that
                    // submenu's id as its parent.
                    int lOption = lDataLayer.CreateMenuOption(lParentId, "Configuracion General", "", "EXE", string.Format("{0}", m_DefaultKioskoNetExe), "&USR &PASS GENERALCONFIG", null, "", m_AssemblyName);
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Emisores", "", "EXE", string.Format("{0}", m_DefaultKioskoNetExe), "&USR &PASS xKIC100010", null, "", m_AssemblyName);
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Plantillas de correo", "", "EXE", string.Format("{0}", m_DefaultKioskoNetExe), "&USR &PASS BF", null, "", m_AssemblyName);

                    //Menú de operación
                    lParentId = lDataLayer.CreateMenuItem(lStaticParentId, "Operación", "", m_AssemblyName);
                    // BOOK options store the book id resolved by name, for example
                    // "eKioskoFactura", the name CLS_FacturaDAL uses for its book.
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Clientes", "", "BOOK", lBook.GetId("eClient"), null, "", m_AssemblyName);
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Contactos", "", "BOOK", lBook.GetId("eEndUser"), null, "", m_AssemblyName);
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Factura Kiosko", "", "BOOK", lBook.GetId("eKioskoFactura"), null, "", m_AssemblyName);

                    //Menú de reportes
                    lParentId = lDataLayer.CreateMenuItem(lStaticParentId, "Reportes", "", m_AssemblyName);
                    // REPORTE options store the report id resolved by report name through
                    // CLS_ReportBAL.
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Facturas Emitidas", "", "REPORTE", BLReportes.GetId("FacturasKiosko"), null, "", m_AssemblyName);
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Tickets Kiosko", "", "REPORTE", BLReportes.GetId("TicketsKiosko"), null, "", m_AssemblyName);
                    
                    //Menú de utilerias
                    lParentId = lDataLayer.CreateMenuItem(lStaticParentId, "Procesos", "", m_AssemblyName);                    
                    lOption = lDataLayer.CreateMenuOption(lParentId, "Verificación de Tablas", "", "EXE", string.Format("{0}", m_DefaultKioskoNetExe), "&USR &PASS VERIFYTABLES", null, "", m_AssemblyName);
                }
            }
            catch (Exception lEx)
            {
                Console.WriteLine(lEx.Message);
            }

        }
    }
}
