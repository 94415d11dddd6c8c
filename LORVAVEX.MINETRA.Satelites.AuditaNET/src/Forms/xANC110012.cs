/*
 * Exports payroll data from this application into an Espirit database, which is found through the
 * license service project whose id is CurrentSettings.IdEspirit. Both ribbon handlers run the same
 * gate: resolve the connection string, verify the connection, and require the target database to
 * report empty. The workers button then exports catalogues and workers between two index calls.
 * The export button sends the checked payroll vouchers the same way. Each long process holds the
 * shared bEnableEvents flag while it runs, shows a wait form and opens and closes a log entry
 * through RegistraBitacora. Grid layout changes are saved per selected origin.
 */
using System;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrinting;
using Microsoft.Win32;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.ReportServer.Printing;
using System.Collections.Generic;


using LORVAVEX.Espirit.BusinessLayer;

using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer;
using LORVAVEX.MINETRA.WinForms;
using LORVAVEX.MINETRA.WinForms.Common;

using LORVAVEX.MINETRA.WinForms.Common.Classes;
using LORVAVEX.MINETRA.WinForms.Common.Eventargs;
using LORVAVEX.MINETRA.WinForms.Common.Forms;

using LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects;

using LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects;
using NASAV3.MINETRA.Integration;
using CompanyAddIn;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks;
using LORVAVEX.PROCNASA.BusinessLayer;
using DevExpress.XtraSplashScreen;
using Dalvatix = LORVAVEX.MINETRA.Satelites.Dalvatix;


namespace AuditaNET.Forms
{
    public partial class xANC110012 : eBookGeneralRibbonForm
    {
        #region Constructors and Destructors

        /// <summary>
        /// The designer's components container can be null when the form holds no components, hence
        /// the guard before disposing it.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion
        #region Events
        /// <summary>
        /// Runs on every layout change of the import grid view, so column moves, sorts and resizes
        /// are saved as they happen. Any exception is swallowed, so a failed save never reaches the
        /// user.
        /// </summary>
        private void ImportGrid1View_Layout(object sender, EventArgs e)
        {
            try
            {
                CLS_xtraGridControl ctlGrid = new CLS_xtraGridControl();
                // The layout name comes from OrigenSeleccionado, so each origin keeps its own
                // saved layout for the same grid view.
                ctlGrid.SaveDevexpressLayout(this.GetNameLayout(this.OrigenSeleccionado), ImportGrid1View);
            }
            catch (Exception ex)
            {
            }
        }
        /// <summary>
        /// Each check gates the next and gives its own error message. Only a reachable and empty
        /// Espirit database gets the index and export steps.
        /// </summary>
        private void ExportarEspiritbarButtonItem_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            // BuscaConexionEspirit returns an empty string when the license service has no such
            // project, which lands in the last else branch. Its exceptions are not caught here and
            // leave the click handler.
            string StringConexionEspirit = BuscaConexionEspirit(Convert.ToInt32(this.CurrentSettings.IdEspirit));
            if (!string.IsNullOrEmpty(StringConexionEspirit))
            {
                // ExisteConexion and BaseVacia are form fields, but this handler only reads them
                // right after setting them.
                ExisteConexion = VerificaConexionEspirit(StringConexionEspirit);
                if (this.ExisteConexion)
                {
                    this.BaseVacia = CompruebaBaseVaciaEspirit(StringConexionEspirit);
                    if (this.BaseVacia)
                    {
                        // A second license-service lookup fetches the database name. It is used
                        // only by the log cleanup at the end of the export.
                        string BaseDatosEspirit = BuscaBaseDatosEspirit(Convert.ToInt32(this.CurrentSettings.IdEspirit));
                        // The "C" and "B" index calls bracket the export. ProcesoExportarEspirit
                        // catches its own exceptions and returns silently when another process
                        // holds bEnableEvents, so the "B" call still runs after a failed or
                        // skipped export.
                        ProcesoCreaIndices(StringConexionEspirit, "C");
                        ProcesoExportarEspirit(StringConexionEspirit, BaseDatosEspirit);
                        ProcesoCreaIndices(StringConexionEspirit, "B");
                    }
                    else
                    {
                        MessageBox.Show("Error la Base de Datos Espirit no Esta Vacia o no es la Base para Exportar XML.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                else
                {
                    MessageBox.Show("Error en Conexion a Base de Datos Espirit.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            else
            {
                MessageBox.Show("No fue Posible Obtener la Información del Proyecto Espirit.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// A new BAL is created per call and Operacion is passed through unchanged. Exceptions are
        /// not caught here, so they end the calling click handler before any later step.
        /// </summary>
        private void ProcesoCreaIndices(string StringConexionEspirit, string Operacion)
        {
            CLS_ImportarXMLEspiritBAL EspiritBAL = new CLS_ImportarXMLEspiritBAL();
            EspiritBAL.GeneraIndices(StringConexionEspirit, Operacion);
        }
        /// <summary>
        /// Works only when bEnableEvents is true and clears it for the whole run. A second call
        /// during the run does nothing and shows no message. The finally block restores the flag
        /// and the cursor.
        /// </summary>
        private void ProcesoExportarEspirit(string StringConexionEspirit, string BaseDatosEspirit)
        {
            if (bEnableEvents == true)
            {
                bEnableEvents = false;
                this.Cursor = Cursors.WaitCursor;
                try
                {
                    int idBitacora = 0;
                    // The month text and year are used only in the log description. With no month
                    // selected, ToString throws, and the catch below reports it.
                    string sPeriodo = this.MonthComboBoxEdit.SelectedItem.ToString();
                    int iAno = Convert.ToInt32(this.AnioSpinEdit.EditValue);
                    bool primeravez = true;
                    string ClavePeriodo = "";
                    if ((TempGridCheckMarkSelection != null) && TempGridCheckMarkSelection.SelectedCount > 0)
                    {
                        // The first checked row alone decides the path for the whole batch. When
                        // its Origen is not the payroll-receipt literal, the try block ends with
                        // no export and no message.
                        Dalvatix.Entity.CLS_gMaestraInfo maestraInfo = TempGridCheckMarkSelection.GetSelectedRow(0) as Dalvatix.Entity.CLS_gMaestraInfo;
                        var lReportBAL = new LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL();
                        var lexportaBAL = new CLS_ExportarEspirit_BAL();
                        // Origen is trimmed before an ordinal, case-sensitive comparison, so
                        // trailing spaces still match but a different case or accent does not. A
                        // null Origen throws and is reported by the catch.
                        if (string.Equals(maestraInfo.Origen.Trim(), "Recibos de Nómina".Trim()))
                        {
                            LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL gCompaniaBAL = new LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL();
                            // The company record is read once and used only as the fallback issuer
                            // name for vouchers that lack one.
                            LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo CompaniaInfo = gCompaniaBAL.GetCompaniaInfo();
                            if (!splashScreenManager1.IsSplashFormVisible) splashScreenManager1.ShowWaitForm();
                            splashScreenManager1.SetWaitFormDescription("Exportando a Espirit ...");
                            ArrayList SelectedMaestrosList = new ArrayList();
                            string strIDn = string.Empty;
                            CLS_ImportarXMLEspiritBAL EspiritBAL = new CLS_ImportarXMLEspiritBAL();
                            // The worker payroll kardex step is created once before the loop. The
                            // Afecta calls after the loop depend on the per-voucher imports made
                            // in between.
                            EspiritBAL.CreaKardexNominaTrabajador(StringConexionEspirit);
                            Dalvatix.Entity.CLS_ReciboInfo RecibosInfo = new Dalvatix.Entity.CLS_ReciboInfo();
                            // A log id of 0 opens a new entry. The returned id is passed back in
                            // the closing call so both calls refer to the same entry, with the
                            // selected count as the item total.
                            idBitacora = EspiritBAL.RegistraBitacora(0, this.CurrentSettings.SatelliteName, "Exportando Comprobantes Año : " + iAno.ToString() + "  Mes : " + sPeriodo, TempGridCheckMarkSelection.SelectedCount, StringConexionEspirit);
                            // For each checked row, in selection order: load the voucher, fill a
                            // missing issuer name, import the voucher, then import its receipts
                            // and move them out of the temporary payroll step.
                            for (int i = 0; i < TempGridCheckMarkSelection.SelectedCount; i++)
                            {
                                maestraInfo = TempGridCheckMarkSelection.GetSelectedRow(i) as Dalvatix.Entity.CLS_gMaestraInfo;
                                strIDn = maestraInfo.ID.ToString();
                                splashScreenManager1.SetWaitFormDescription("Exportando a Espirit ID : " + maestraInfo.ID.ToString() + "  (" + (i + 1).ToString() + " / " + TempGridCheckMarkSelection.SelectedCount + ")");
                                // DoEvents lets the wait form repaint during the long loop. Clicks
                                // are processed too, but the bEnableEvents guard stops the Proceso
                                // methods that check it from starting again.
                                Application.DoEvents();
                                Dalvatix.Entity.CLS_gComprobanteInfo ComprobanteInfo = this.CurrentSettings.ComprobanteBAL.GetEntityObject(maestraInfo.ID);
                                // A voucher with no issuer business name takes the company's name
                                // before it is imported.
                                if (string.IsNullOrEmpty(ComprobanteInfo.EmisorRazonSocial))
                                {
                                    ComprobanteInfo.EmisorRazonSocial = CompaniaInfo.RazonSocial;
                                }
                                List<Dalvatix.Entity.CLS_ReciboInfo> lista_recibosdenomina = this.CurrentSettings.ReciboBAL.FindBy(new Dalvatix.Entity.CLS_ReciboInfo() { ComprobanteId = ComprobanteInfo.Id });
                                // The voucher itself is imported even when it has no receipts or
                                // the receipt lookup returns null.
                                EspiritBAL.ImportaComprobantesSAT(ComprobanteInfo, this.CurrentSettings.SatelliteName, StringConexionEspirit);
                                // The flag is reset per voucher, so ClavePeriodo is worked out
                                // from each voucher's first receipt and reused for the rest. For
                                // example, three receipts give one ValidaTipoComprobanteXML call
                                // and three ImportarRegistrosEspiritXML calls with the same key.
                                primeravez = true;
                                if (lista_recibosdenomina != null)
                                {
                                    foreach (Dalvatix.Entity.CLS_ReciboInfo recibo in lista_recibosdenomina)
                                    {
                                        if (primeravez)
                                        {
                                            ClavePeriodo = EspiritBAL.ValidaTipoComprobanteXML(ComprobanteInfo, recibo, StringConexionEspirit);
                                            primeravez = false;
                                        }
                                        // RecibosInfo ends up holding the last receipt in the
                                        // list, and that receipt is what TraspasaNominaPasoTmpXML
                                        // receives. On an empty but non-null list it keeps the
                                        // previous voucher's last receipt, or the blank instance
                                        // for the first voucher.
                                        RecibosInfo = recibo;
                                        EspiritBAL.ImportarRegistrosEspiritXML(ComprobanteInfo, recibo, StringConexionEspirit, ClavePeriodo, this.CurrentSettings.TipoMigracion);
                                    }
                                    // This runs once per voucher that has a non-null receipt list,
                                    // after all its receipts are imported.
                                    EspiritBAL.TraspasaNominaPasoTmpXML(ComprobanteInfo, RecibosInfo, StringConexionEspirit);
                                }
                            }
                            // The post-loop steps run in a fixed order: settlements, payroll,
                            // history closing, then accumulated totals. After them come the
                            // closing log entry and the operation-log cleanup.
                            splashScreenManager1.SetWaitFormDescription("Exportando a Espirit ... Afectando Finiquitos.");
                            Application.DoEvents();
                            EspiritBAL.AfectaKardexFiniquitoTrabajador(StringConexionEspirit);
                            splashScreenManager1.SetWaitFormDescription("Exportando a Espirit ... Afectando Nomina.");
                            Application.DoEvents();
                            EspiritBAL.AfectaKardexNominaTrabajador(StringConexionEspirit);
                            splashScreenManager1.SetWaitFormDescription("Exportando a Espirit ... Afectando Historicos.");
                            Application.DoEvents();
                            EspiritBAL.ImportarProcesoCierreXML(StringConexionEspirit);
                            splashScreenManager1.SetWaitFormDescription("Exportando a Espirit ... Generando Acumulados.");
                            Application.DoEvents();
                            EspiritBAL.ImportarProcesoAcumuladosXML(StringConexionEspirit);
                            idBitacora = EspiritBAL.RegistraBitacora(idBitacora, this.CurrentSettings.SatelliteName, "Exportando Comprobantes Año : " + iAno.ToString() + "  Mes : " + sPeriodo, TempGridCheckMarkSelection.SelectedCount, StringConexionEspirit);
                            splashScreenManager1.SetWaitFormDescription("Depurando LOG de Operacion.");
                            Application.DoEvents();
                            // The cleanup takes the database name from BuscaBaseDatosEspirit as
                            // well as the connection string.
                            EspiritBAL.DepuraLOGOperacion(BaseDatosEspirit, StringConexionEspirit);

                            // The selection is cleared only on success, so after an error the same
                            // rows stay checked for another attempt.
                            TempGridCheckMarkSelection.ClearSelection();
                            System.Windows.Forms.MessageBox.Show("Exportacion a Espirit Terminada.", "Información", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                        }
                    }
                    else
                    {
                        MessageBox.Show("No existen elementos seleccionados.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                catch (Exception ex)
                {
                    // Errors appear with message and stack trace in an Information-icon box. Steps
                    // finished before the failure are not rolled back here.
                    MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace, "Información", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                }
                finally
                {
                    // This runs on every path, including the no-selection case, so the wait form
                    // closes, the flag is restored and the cursor resets.
                    if (splashScreenManager1.IsSplashFormVisible) splashScreenManager1.CloseWaitForm();
                    bEnableEvents = true;
                    this.Cursor = Cursors.Default;
                }
            }
        }
        /// <summary>
        /// Calls LicenseServiceActive first, then fetches the project by id. For a found project it
        /// returns SystemConnectionString from its connection settings, and for a null project it
        /// returns an empty string.
        /// </summary>
        private string BuscaConexionEspirit(int IDproy)
        {
            try
            {
                // creacion instancia BALprojectEntity
                CLS_Project ObjConnectBAL = new CLS_Project();
                CLS_LicenseServiceProxy licenseProxy = new CLS_LicenseServiceProxy();
                // LicenseServiceActive is called before GetProject on the same proxy instance, and
                // that order is kept in both lookup methods.
                licenseProxy.LicenseServiceActive();
                
                CLS_ProjectInfo ProjInfo = new CLS_ProjectInfo();
                // asigna info del proyecto
                ProjInfo = licenseProxy.GetProject(IDproy);
                if (ProjInfo != null)
                {
                    CLS_Config99 ConfigInfo = new CLS_Config99();
                    ConfigInfo = ObjConnectBAL.GetConnectionStringsObject(ProjInfo);
                    return ConfigInfo.SystemConnectionString;
                }
                else
                {
                    return "";
                }
            }
            catch (Exception ex)
            {
                // The rethrow builds a plain Exception from the message alone. Callers have no
                // catch, so it leaves the click handler.
                throw new Exception(ex.Message);
            }
        }
        /// <summary>
        /// Repeats BuscaConexionEspirit's lookup but returns DbSystem, the database name, instead
        /// of the connection string. An unknown project again gives an empty string.
        /// </summary>
        private string BuscaBaseDatosEspirit(int IDproy)
        {
            try
            {
                // creacion instancia BALprojectEntity
                CLS_Project ObjConnectBAL = new CLS_Project();
                CLS_LicenseServiceProxy licenseProxy = new CLS_LicenseServiceProxy();
                licenseProxy.LicenseServiceActive();

                CLS_ProjectInfo ProjInfo = new CLS_ProjectInfo();
                // asigna info del proyecto
                ProjInfo = licenseProxy.GetProject(IDproy);
                if (ProjInfo != null)
                {
                    CLS_Config99 ConfigInfo = new CLS_Config99();
                    ConfigInfo = ObjConnectBAL.GetConnectionStringsObject(ProjInfo);
                    return ConfigInfo.DbSystem;
                }
                else
                {
                    return "";
                }
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }
        /// <summary>
        /// Both checks use a fresh export BAL and return its answer unchanged. Neither catches
        /// exceptions, so a failure ends the click handler.
        /// </summary>
        private bool VerificaConexionEspirit(string StringConexionEspirit)
        {
            CLS_ExportarEspirit_BAL ExportarEspirit_BAL = new CLS_ExportarEspirit_BAL();
            return ExportarEspirit_BAL.VerificaConexionEspirit(StringConexionEspirit);
        }
        private bool CompruebaBaseVaciaEspirit(string StringConexionEspirit)
        {
            CLS_ExportarEspirit_BAL ExportarEspirit_BAL = new CLS_ExportarEspirit_BAL();
            return ExportarEspirit_BAL.CompruebaBaseVaciaEspirit(StringConexionEspirit);
        }
        /// <summary>
        /// Uses the same connection and empty-database gate as the export handler. It then runs
        /// catalogues before workers, between the "C" and "B" index calls.
        /// </summary>
        private void TrabajadoresEspiritbarButtonItem_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            string StringConexionEspirit = BuscaConexionEspirit(Convert.ToInt32(this.CurrentSettings.IdEspirit));
            if (!string.IsNullOrEmpty(StringConexionEspirit))
            {
                ExisteConexion = VerificaConexionEspirit(StringConexionEspirit);
                if (this.ExisteConexion)
                {
                    this.BaseVacia = CompruebaBaseVaciaEspirit(StringConexionEspirit);
                    if (this.BaseVacia)
                    {
                        ProcesoCreaIndices(StringConexionEspirit,"C");
                        ProcesoExportarCatalogos(StringConexionEspirit);
                        ProcesoExportarTrabajadores(StringConexionEspirit);
                        ProcesoCreaIndices(StringConexionEspirit, "B");
                        // The payroll export button is shown and enabled once this sequence
                        // finishes. The steps catch their own errors, so this happens even when
                        // one of them failed.
                        ExportarEspiritbarButtonItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Always;
                        ExportarEspiritbarButtonItem.Enabled = true;
                    }
                    else
                    {
                        MessageBox.Show("Error la Base de Datos Espirit no Esta Vacia o no es la Base para Exportar XML.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                else
                {
                    MessageBox.Show("Error en Conexion a Base de Datos Espirit.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            else
            {
                MessageBox.Show("No fue Posible Obtener la Información del Proyecto Espirit.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        /// <summary>
        /// Workers are fetched in batches of 500 and each exported row is marked via
        /// MarcaEmployeeEspirit. The counter grows once per row, and the loop stops when it passes
        /// the expected total or a batch comes back null or empty.
        /// </summary>
        private void ProcesoExportarTrabajadores(string StringConexionEspirit)
        {
            if (bEnableEvents == true)
            {
                bEnableEvents = false;
                this.Cursor = Cursors.WaitCursor;
                try
                {
                    int totalEmpleados = 0;
                    int icontador = 1;
                    int idBitacora = 0;
                    // For example, a total of 1200 gives batches of 500, 500 and 200. The counter
                    // reaches 501, then 1001, then 1201, and the loop ends.
                    var lXMLEmployeeBAL = new CLS_EmployeeSAT_BAL();
                    DataTable Tabla = lXMLEmployeeBAL.GetCountEmployees();
                    if (Tabla != null)
                    {
                        if (Tabla.Rows.Count > 0)
                        {
                            DataRow RenglonAct = Tabla.Rows[0];
                            // The expected employee total is read from the NumEmpleado column of
                            // the count query. If the count table is null or empty it stays 0, the
                            // loop never runs, and an empty log entry is still written.
                            totalEmpleados =Convert.ToInt32(RenglonAct["NumEmpleado"]);
                        }
                    }
                    CLS_ImportarXMLEspiritBAL EspiritBAL = new CLS_ImportarXMLEspiritBAL();
                    LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL gCompaniaBAL = new LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL();
                    LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo CompaniaInfo = gCompaniaBAL.GetCompaniaInfo();
                    // The log entry is opened even when the total is 0. The id it returns is
                    // passed to the closing call after the loop.
                    idBitacora = EspiritBAL.RegistraBitacora(0, this.CurrentSettings.SatelliteName, "Exportando Trabajador", totalEmpleados, StringConexionEspirit);
                    while (icontador <= totalEmpleados)
                    {
                        DataTable TablaEmpleados = lXMLEmployeeBAL.GetTopEmployeesAll(500);                        
                        // Forcing the counter past the total makes a null or empty batch the last
                        // pass, so the loop cannot spin waiting for rows.
                        if ((TablaEmpleados == null) || (TablaEmpleados.Rows.Count <= 0))
                        {
                            icontador = totalEmpleados + 1;
                        }
                        if (TablaEmpleados != null)
                        {
                            if (TablaEmpleados.Rows.Count > 0)
                            {
                                if (!splashScreenManager1.IsSplashFormVisible) splashScreenManager1.ShowWaitForm();
                                foreach (DataRow RenglonAct in TablaEmpleados.Rows)
                                 
                                {
                                    // The progress text shows the running counter across all
                                    // batches, not the position within the current batch.
                                    splashScreenManager1.SetWaitFormDescription("Exportando Trabajador: " + RenglonAct["NumEmpleado"].ToString() + "  (" + icontador + " / " + totalEmpleados + ")");
                                    Application.DoEvents();
                                    EspiritBAL.ImportarRegistrosTrabajadores(RenglonAct, CompaniaInfo, StringConexionEspirit);
                                    lXMLEmployeeBAL.MarcaEmployeeEspirit(RenglonAct["NumEmpleado"].ToString());
                                    icontador = icontador + 1;
                                }
                            }
                            else
                            {
                                icontador=totalEmpleados+1;
                            }
                        }
                    }                  
                    // The closing log call reuses the id from the opening call and the same
                    // expected total, not the number of rows actually exported.
                    idBitacora = EspiritBAL.RegistraBitacora(idBitacora, "AuditaNet", "Exportando Trabajador", totalEmpleados, StringConexionEspirit);
                }
                catch (Exception ex)
                {
                    MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace, "Información", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                }
                finally
                {
                    if (splashScreenManager1.IsSplashFormVisible) splashScreenManager1.CloseWaitForm();
                    bEnableEvents = true;
                    this.Cursor = Cursors.Default;
                    // The completion message sits in finally, so it follows any error message too.
                    // It is skipped only when the guard prevented the run.
                    MessageBox.Show("Exportacion de Trabajadores Terminada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
        }
        /// <summary>
        /// When the catalogue query returns null or no rows, the log calls and all three key
        /// imports are skipped as well. The method then ends without any message.
        /// </summary>
        private void ProcesoExportarCatalogos(string StringConexionEspirit)
        {
            if (bEnableEvents == true)
            {
                bEnableEvents = false;
                this.Cursor = Cursors.WaitCursor;
                try
                {
                    int totalCatalogos = 0;
                    int icontador = 1;
                    int idBitacora = 0;
                    var lXMLEmployeeBAL = new CLS_EmployeeSAT_BAL();
                    DataTable Tabla = lXMLEmployeeBAL.GetCatalogos();
                    if (Tabla!=null)
                    {
                        if (Tabla.Rows.Count>0)
                        {
                            // For catalogues, the total is the row count, used for progress
                            // and the log.
                            totalCatalogos = Tabla.Rows.Count;
                            CLS_ImportarXMLEspiritBAL EspiritBAL = new CLS_ImportarXMLEspiritBAL();
                            LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL gCompaniaBAL = new LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL();
                            LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo CompaniaInfo = gCompaniaBAL.GetCompaniaInfo();
                            idBitacora=EspiritBAL.RegistraBitacora(0, this.CurrentSettings.SatelliteName,"Exportando Catalogos", totalCatalogos, StringConexionEspirit);

                            if (!splashScreenManager1.IsSplashFormVisible) splashScreenManager1.ShowWaitForm();
                            foreach (DataRow RenglonAct in Tabla.Rows)
                            {
                                splashScreenManager1.SetWaitFormDescription("Exportando Catalogos (" + icontador + " / " + totalCatalogos + ")");
                                Application.DoEvents();
                                // Each catalogue row is passed with the company record to the
                                // Espirit import. The counter drives only the progress text.
                                EspiritBAL.ImportarRegistrosCatalogos(RenglonAct, CompaniaInfo, StringConexionEspirit);
                                icontador = icontador + 1;
                            }
                            idBitacora = EspiritBAL.RegistraBitacora(idBitacora, this.CurrentSettings.SatelliteName,"Exportando Catalogos", totalCatalogos, StringConexionEspirit);
                            // After the catalogues, three phases read company, branch and
                            // department/position keys from the Espirit database and import each
                            // row locally. Each phase resets the counter and opens and closes its
                            // own log entry.
                            icontador = 1;
                            // This key table is used without a null check. A null result throws,
                            // and the catch below reports it, which skips the remaining phases.
                            DataTable TablaClaveEmpresa = EspiritBAL.GetEspiritClaveEmpresa(StringConexionEspirit);
                            // Passing 0 opens a new log entry for this phase instead of extending
                            // the catalogue entry. The returned id closes it after the loop.
                            idBitacora = EspiritBAL.RegistraBitacora(0, this.CurrentSettings.SatelliteName,"Importando Claves Empresa", TablaClaveEmpresa.Rows.Count, StringConexionEspirit);
                            foreach (DataRow RenglonAct in TablaClaveEmpresa.Rows)
                            {
                                splashScreenManager1.SetWaitFormDescription("Importando Claves Empresa (" + icontador + " / " + TablaClaveEmpresa.Rows.Count + ")");
                                Application.DoEvents();
                                lXMLEmployeeBAL.ImportaClaveEmpresa(RenglonAct);
                                icontador = icontador + 1;
                            }
                            idBitacora = EspiritBAL.RegistraBitacora(idBitacora, this.CurrentSettings.SatelliteName,"Importando Claves Empresa", TablaClaveEmpresa.Rows.Count, StringConexionEspirit);
                            icontador = 1;
                            // The branch-key phase follows the same pattern, reading from the
                            // Espirit connection and importing each row through the employee BAL.
                            DataTable TablaClaveSucursal = EspiritBAL.GetEspiritClaveSucursal(StringConexionEspirit);
                            idBitacora = EspiritBAL.RegistraBitacora(0, this.CurrentSettings.SatelliteName, "Importando Claves Sucursal", TablaClaveSucursal.Rows.Count, StringConexionEspirit);
                            foreach (DataRow RenglonAct in TablaClaveSucursal.Rows)
                            {
                                splashScreenManager1.SetWaitFormDescription("Importando Claves Sucursal (" + icontador + " / " + TablaClaveSucursal.Rows.Count + ")");
                                Application.DoEvents();
                                lXMLEmployeeBAL.ImportaClaveSucursal(RenglonAct);
                                icontador = icontador + 1;
                            }
                            idBitacora = EspiritBAL.RegistraBitacora(idBitacora, this.CurrentSettings.SatelliteName, "Importando Claves Sucursal", TablaClaveSucursal.Rows.Count, StringConexionEspirit);
                            icontador = 1;
                            // The department/position phase is last. An exception in an earlier
                            // phase means it never runs.
                            DataTable TablaClaveDeptoPuesto = EspiritBAL.GetEspiritClaveDeptoPuesto(StringConexionEspirit);
                            idBitacora = EspiritBAL.RegistraBitacora(0, this.CurrentSettings.SatelliteName, "Importando Claves Depto / Puesto", TablaClaveDeptoPuesto.Rows.Count, StringConexionEspirit);
                            foreach (DataRow RenglonAct in TablaClaveDeptoPuesto.Rows)
                            {
                                splashScreenManager1.SetWaitFormDescription("Importando Claves Depto / Puesto (" + icontador + " / " + TablaClaveDeptoPuesto.Rows.Count + ")");
                                Application.DoEvents();
                                lXMLEmployeeBAL.ImportaClaveDeptoPuesto(RenglonAct);
                                icontador = icontador + 1;
                            }
                            idBitacora = EspiritBAL.RegistraBitacora(idBitacora, this.CurrentSettings.SatelliteName, "Importando Claves Depto / Puesto", TablaClaveDeptoPuesto.Rows.Count, StringConexionEspirit);
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Errors from any phase are shown with their stack trace. Rows imported before
                    // the failure stay in place.
                    MessageBox.Show(ex.Message + Environment.NewLine + ex.StackTrace, "Información", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                }
                finally
                {
                    // The wait form, flag and cursor are always restored. Unlike the worker
                    // export, no completion message is shown here.
                    if (splashScreenManager1.IsSplashFormVisible) splashScreenManager1.CloseWaitForm();
                    bEnableEvents = true;
                    this.Cursor = Cursors.Default;
                }
            }
        }
        #endregion
    }
}
