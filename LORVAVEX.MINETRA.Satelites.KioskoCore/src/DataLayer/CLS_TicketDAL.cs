using System;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    /// <summary>
    /// The tickets waiting in the interface's operations (table FacturaEncabezado, lines
    /// FacturaDetalle) until they are invoiced.
    /// </summary>
    public class CLS_TicketDAL
    {
        public string ConnectionString { get; set; }

        /// <summary>
        /// The tickets of those days (whole days) that have no invoice (UUID) yet, newest first.
        /// </summary>
        public DataTable GetNonProcessedTicketsTable(DateTime FechaInicial, DateTime FechaFinal)
        {
            return CLS_Db.Table(ConnectionString,
                "SELECT ID, FECHA, NODECONTROL, RFC, SERIE, METODOPAGO, RECEPTORRAZONSOCIAL, RECEPTORCLAVECLIENTE, TOTALFACTURA FROM FacturaEncabezado " +
                "WHERE ISNULL(UUID, '') = '' AND FECHA >= @Desde AND FECHA < @Hasta ORDER BY FECHA DESC",
                "@Desde", FechaInicial.Date, "@Hasta", FechaFinal.Date.AddDays(1));
        }

        /// <summary>
        /// Removes the ticket and its lines; returns the tickets removed.
        /// </summary>
        public int DeleteTicket(int TicketId)
        {
            CLS_Db.Execute(ConnectionString, "DELETE FROM FacturaDetalle WHERE IDENCABEZADO = @Id", "@Id", TicketId);
            return CLS_Db.Execute(ConnectionString, "DELETE FROM FacturaEncabezado WHERE ID = @Id", "@Id", TicketId);
        }
    }
}
