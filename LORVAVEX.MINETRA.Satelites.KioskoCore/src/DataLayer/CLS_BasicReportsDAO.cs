/*
 * Builds the SQL SELECT text for the two kiosk reports, with each clause on its own line through
 * AppendLine. Both queries filter by whole days between @INITIALDATE and @FINALDATE and sort the
 * newest rows first.
 */
using System;
using System.Text;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    class CLS_BasicReportsDAO
    {        
        public static String GetBasicReportScript()
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("SELECT     DBO.EKIOSKOFACTURA.NUM_DOC AS ID, DBO.EKIOSKOFACTURA.FHA_ALTA AS FECHAALTA, DBO.EKIOSKOFACTURA.CVECOMERCIO, DBO.EKIOSKOFACTURA.NOCONTROL,");
            sb.AppendLine("DBO.EKIOSKOFACTURA.EMISORRFC, DBO.EKIOSKOFACTURA.RECEPTORRFC, DBO.EKIOSKOFACTURA.PDF, DBO.EKIOSKOFACTURA.IDCONTACTO, DBO.EKIOSKOFACTURA.SUBTOTAL,");
            sb.AppendLine("DBO.EKIOSKOFACTURA.IVA, DBO.EKIOSKOFACTURA.TOTAL, DBO.EKIOSKOFACTURA.SERIE + DBO.EKIOSKOFACTURA.FOLIO AS FACTURA, DBO.EKIOSKOFACTURA.CFDXML,");
            sb.AppendLine("DBO.EENDUSER.EMAIL, DBO.EENDUSER.CLIENTID, DBO.EKIOSKOFACTURA.EMISORRAZONSOCIAL, DBO.EKIOSKOFACTURA.RECEPTORRAZONSOCIAL");
            sb.AppendLine("FROM         DBO.EKIOSKOFACTURA LEFT OUTER JOIN");
            sb.AppendLine("DBO.EENDUSER ON DBO.EENDUSER.NUM_DOC = DBO.EKIOSKOFACTURA.IDCONTACTO");
            // DATEADD(DD, DATEDIFF(DD, 0, x), 0) drops the time of day, so BETWEEN is inclusive by
            // day: a row stamped 15:30 on the final day still matches when the final date is given
            // at midnight. The LEFT JOIN keeps invoices that have no matching EENDUSER row,
            // leaving EMAIL and CLIENTID null for them.
            sb.AppendLine("WHERE     (DBO.EKIOSKOFACTURA.NUM_DOC > 0) AND DATEADD(DD, DATEDIFF(DD, 0, DBO.EKIOSKOFACTURA.FHA_ALTA), 0) BETWEEN DATEADD(DD, DATEDIFF(DD, 0, @INITIALDATE), 0) AND DATEADD(DD, DATEDIFF(DD, 0, @FINALDATE), 0)");          
            sb.AppendLine("ORDER BY FECHAALTA DESC");
            return sb.ToString();
        }

        public static String GettBasicReportTicketScript()
        {
            StringBuilder sb = new StringBuilder();
            // Columns are aliased to the invoice report's names (FECHAALTA, EMISORRFC, IVA,
            // TOTAL), and ORDER BY sorts on the FECHAALTA alias.
            sb.AppendLine("SELECT ID,FECHA AS FECHAALTA,NODECONTROL,RFC AS EMISORRFC, RECEPTORRFC,");
            sb.AppendLine("RECEPTORRAZONSOCIAL,IVAIMPORTE AS IVA,SUBTOTAL AS SUBTOTAL, TOTALFACTURA AS TOTAL");
            sb.AppendLine("FROM FACTURAENCABEZADO");
            sb.AppendLine("WHERE DATEADD(DD, DATEDIFF(DD, 0, FECHA), 0) BETWEEN DATEADD(DD, DATEDIFF(DD, 0, @INITIALDATE), 0) AND DATEADD(DD, DATEDIFF(DD, 0, @FINALDATE), 0)");
            sb.AppendLine("ORDER BY FECHAALTA DESC");
            return sb.ToString();
        }
    }
}
