using LORVAVEX.MINETRA.Satelites.Dalvatix.Business;
using LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer;

namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core
{
    /// <summary>
    /// The settings the AuditaNET screens work with: the Espirit project (its id in the licence
    /// service) the payroll receipts are exported to, the satellite's name for Espirit's log, the
    /// kind of migration, and the Dalvatix business classes the receipts are read through.
    /// </summary>
    public class CLS_CurrentSettings
    {
        public int IdEspirit { get; set; }
        public string SatelliteName { get; set; } = "AuditaNET";
        public string TipoMigracion { get; set; } = "";
        public CLS_ComprobanteBAL ComprobanteBAL { get; set; } = new CLS_ComprobanteBAL();
        public CLS_ReciboBAL ReciboBAL { get; set; } = new CLS_ReciboBAL();
    }
}
