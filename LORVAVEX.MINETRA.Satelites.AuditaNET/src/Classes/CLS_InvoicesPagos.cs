/*
 * Exports a payment-complement report for the year and month of a given date to an Excel file,
 * then opens that file. The business-layer query supplies the table. The row count picks which
 * file-name prompt is used. Saving and opening happen only after a name is returned, and any
 * exception is shown in a message box instead of propagating.
 */
using System;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer;
using System.Windows.Forms;
using System.Data;
using LORVAVEX.MINETRA.WinForms.Common.Classes;
using LORVAVEX.PROCNASA.BusinessLayer;

namespace AuditaNET.Classes
{
    class CLS_InvoicesPagos
    {
        /// <summary>
        /// Muestra la información del reporte de complementos de pago en Lineal
        /// </summary>
        public void ExportToExcelLineal(DateTime FechaAlta, string rfcemisor, string Porfechapago, string VerCancelados)
        {
            try
            {
                CLS_ComplementosPagosSATBAL ComplementosPago = new CLS_ComplementosPagosSATBAL();
                DataTable dt;
                // Year and month go to the query as plain strings, so 15 March 2024 gives "2024"
                // and "3", with no leading zero.
                string año = FechaAlta.Year.ToString();
                string mes = FechaAlta.Month.ToString();
                dt = ComplementosPago.GetRepSubPagosAnt(año, mes, rfcemisor, Porfechapago, VerCancelados);
               
                   
                if (dt != null && dt.Rows.Count > 0)
                {
                    string fileName;

                    // A table of 70,000 rows uses the second prompt, while 65,000 rows exactly
                    // still uses the first.
                    if (dt.Rows.Count > 65000)
                    {
                         fileName = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.AskForExcelFileNameToSave2();
                    }
                    else
                    {
                        fileName = LORVAVEX.MINETRA.WinForms.Common.Classes.CLS_Excel.AskForExcelFileNameToSave();
                    }

                    // A null or empty name skips both saving and opening.
                    if (!string.IsNullOrEmpty(fileName))
                    {
                        LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(dt, fileName);
                        LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.OpenExcelFile(fileName);
                    }
                }
                else
                {
                    // This runs for both a null table and an empty one.
                    MessageBox.Show(string.Format(("No se pudo obtener información"), MessageBoxButtons.OK, MessageBoxIcon.Information));
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
