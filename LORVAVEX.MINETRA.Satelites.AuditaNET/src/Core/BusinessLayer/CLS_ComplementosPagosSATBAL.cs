using System;
using System.Data;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer
{
    /// <summary>
    /// The payment complements (CFDI de pagos) received from the SAT (book eAud_ComplementosPagos),
    /// one document per paid invoice.
    /// </summary>
    public class CLS_ComplementosPagosSATBAL
    {
        internal static readonly CLS_AuditaBook Book = new CLS_AuditaBook("eAud_ComplementosPagos", "Complementos de pago del SAT", "UUID", "EmisorRFC",
            "EmisorNombre", "ReceptorRFC", "Fecha:FECHA", "FechaPago:FECHA", "Moneda", "Monto:NUMERO", "UUIDRelacionado", "NumParcialidad:NUMERO",
            "ImpSaldoAnt:NUMERO", "ImpPagado:NUMERO", "ImpSaldoInsoluto:NUMERO", "Cancelado:LOGICO");

        /// <summary>
        /// The complements of the issuer RFC (all issuers when empty) of that month, by issue date or,
        /// when Porfechapago is S, by payment date; cancelled ones only when VerCancelados is S.
        /// </summary>
        public DataTable GetRepSubPagosAnt(string Anio, string Mes, string RfcEmisor, string Porfechapago, string VerCancelados)
        {
            DateTime desde = new DateTime(int.Parse(Anio), int.Parse(Mes), 1);
            string fecha = IsYes(Porfechapago) ? "FechaPago" : "Fecha";
            DataTable table = Book.Rows(string.Format("{0} >= @Desde AND {0} < @Hasta AND (@Rfc = '' OR EmisorRFC = @Rfc) AND (@Cancelados = 1 OR ISNULL(Cancelado, 0) = 0)", fecha),
                "@Desde", desde, "@Hasta", desde.AddMonths(1), "@Rfc", RfcEmisor ?? "", "@Cancelados", IsYes(VerCancelados) ? 1 : 0);
            foreach (string own in new[] { "CVE_ENC", "CVE_BLOQ", "FHA_CAMBIO", "USUARIO", "ULTIMOUSR", "ACTUALIZADO", "NUMDOCPADRE", "BLQPADRE", "CONT_ENC" })
                table.Columns.Remove(own);
            return table;
        }

        private static bool IsYes(string Value)
        {
            switch ((Value ?? "").Trim().ToUpperInvariant())
            {
                case "S": case "SI": case "1": case "TRUE": return true;
                default: return false;
            }
        }
    }
}
