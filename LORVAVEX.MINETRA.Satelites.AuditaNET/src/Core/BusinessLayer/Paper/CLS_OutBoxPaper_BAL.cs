using System.Collections.Generic;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.DataLayer;
using LORVAVEX.MINETRA.Satelites.AuditaNET.Core.EntityObjects.Paper;

namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core.BusinessLayer.Paper
{
    /// <summary>
    /// The notifications sent to suppliers (book ePaper_OutBox).
    /// </summary>
    public class CLS_OutBoxPaper_BAL
    {
        internal static readonly CLS_AuditaBook Book = new CLS_AuditaBook("ePaper_OutBox", "Bandeja de salida de Paper", "Remitente", "Destinatario",
            "DestinatarioCC:MEMO", "Asunto", "ContenidoMensaje:MEMO", "FechaEnvio:FECHA", "EstatusEnvio:LOGICO", "RFCProveedorPaper", "ProveedorPaper", "DoctoPago39");

        public int Insert(CLS_OutBoxPaper_Info Info)
        {
            Info.Id = Book.Insert(Info);
            return Info.Id;
        }
    }

    /// <summary>
    /// Whom the escalation notifications go to besides the supplier (book ePaper_Contactos): per
    /// company code and profit center, the buyers (Nivel 1) and the purchasing managers (Nivel 2).
    /// </summary>
    public class CLS_ContactosPaper_BAL
    {
        internal static readonly CLS_AuditaBook Book = new CLS_AuditaBook("ePaper_Contactos", "Contactos de escalamiento de Paper", "CompanyCode", "ProfitCenter",
            "Nivel:NUMERO", "Correo");

        /// <summary>
        /// The addresses of the contacts of that company code and profit center up to the level.
        /// </summary>
        public List<string> GetCorreos(string CompanyCode, string ProfitCenter, int Nivel)
        {
            return Book.Rows("CompanyCode = @CompanyCode AND ProfitCenter = @ProfitCenter AND Nivel <= @Nivel", "@CompanyCode", CompanyCode, "@ProfitCenter", ProfitCenter, "@Nivel", Nivel)
                .Rows.Cast<DataRow>().Select(r => r["Correo"].ToString().Trim()).Where(c => c != "").ToList();
        }
    }

    /// <summary>
    /// The suppliers' payment documents to follow up (book ePaper_ReporteComparativo), one document per
    /// invoice paid: its payment document (Docto de Pago39), status (V valid, R rejected), days due,
    /// supplier and addresses. The AuditaNET program's interface fills it.
    /// </summary>
    public class CLS_ReporteComparativoPaper_BAL
    {
        internal static readonly CLS_AuditaBook Book = new CLS_AuditaBook("ePaper_ReporteComparativo", "Seguimiento de documentos de pago de Paper", "DoctodePago39",
            "StatusP", "Vencimiento:NUMERO", "FechaRegistro:FECHA", "FechaPago:FECHA", "CCPlanta", "NumeroProveedor", "Nombre", "RFCProveedor", "Factura", "Moneda",
            "Monto:NUMERO", "MontoPagoFactura:NUMERO", "UUID", "PVCorreo", "ListaCorreos:MEMO", "CompanyCode", "ProfitCenter");

        public DataTable GetReporteComparativo()
        {
            return Book.Rows("1 = 1");
        }
    }
}
