/*
 * Ticket business logic for the kiosk. It looks up and updates generic operation records through
 * CLS_GenericSQLInterfaseDAO, makes sure the invoice tables exist, and imports tickets from a
 * spreadsheet through a stored procedure. It also reads and deletes tickets through CLS_TicketDAL.
 * Every method builds a new data object per call and gives it this instance's ConnectionString, so
 * that string must be set before any call, either by the constructor or by the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects;
using LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer.Interfaces;
using LORVAVEX.PROCNASA;
using System.Data;
using System.Data.SqlClient;
using LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.Interfase;
using LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    public class CLS_TicketBAL
    {
        #region Atributos
        private string _ConnectionString;
        #endregion

        #region Propiedades
        public string ConnectionString
        {
            get { return _ConnectionString; }
            set { _ConnectionString = value; }
        }
        #endregion

        #region Constructores

        /// <summary>
        /// The connection string is taken from GLOBAL.CONFIG when that is set; otherwise
        /// ConnectionString stays null until the caller assigns it.
        /// </summary>
        public CLS_TicketBAL()
        {
            if (GLOBAL.CONFIG != null)
                ConnectionString = GLOBAL.CONFIG.SystemConnectionString;
        }
        #endregion

        #region Metodos Publicos

        /// <summary>
        /// Looks up an operation by control number, series and RFC. Only NoControl is checked, and
        /// Serie and RFC go to the DAO as given. The DAO receives this instance's connection string
        /// both in its constructor and as DalvatixConnectionString.
        /// </summary>
        public CLS_InterfaseGenericOperationInfo GetGenericOperationInfo(string NoControl, string Serie, string RFC)
        {
            CLS_InterfaseGenericOperationInfo RegInfo = null;

            if (string.IsNullOrEmpty(NoControl))
                throw new Exception("No recibí el numero de ticket o numero de control.");

            CLS_GenericSQLInterfaseDAO DalInt = new CLS_GenericSQLInterfaseDAO(ConnectionString);
            DalInt.DalvatixConnectionString = ConnectionString;

            RegInfo = DalInt.GetGenericSQLOperation(NoControl, Serie, RFC);

            return RegInfo;
        }

        /// <summary>
        /// The same lookup, keyed by control number alone; a null or empty number throws before any
        /// database work.
        /// </summary>
        public CLS_InterfaseGenericOperationInfo GetGenericOperationInfo(string NoControl)
        {
            CLS_InterfaseGenericOperationInfo RegInfo = null;

            if (string.IsNullOrEmpty(NoControl))
                throw new Exception("No recibí el numero de ticket o numero de control.");

            CLS_GenericSQLInterfaseDAO DalInt = new CLS_GenericSQLInterfaseDAO(ConnectionString);
            DalInt.DalvatixConnectionString = ConnectionString;

            RegInfo = DalInt.GetGenericSQLOperation(NoControl);

            return RegInfo;
        }

        /// <summary>
        /// The result is true whenever UpdateFeedBackInfo returns, so a failed update reaches the
        /// caller only as an exception, never as false.
        /// </summary>
        public bool UpdateDalvatixInfo(CLS_InterfaseGenericOperationInfo GenericOperationInfo)
        {
            CLS_GenericSQLInterfaseDAO DalInt = new CLS_GenericSQLInterfaseDAO(ConnectionString);            
            
            DalInt.UpdateFeedBackInfo(GenericOperationInfo);

            return true;
        }

        /// <summary>
        /// FacturaEncabezado serves as the marker: when it is absent the kiosk table set is
        /// created, and the result is true either way.
        /// </summary>
        public bool VerifyTicketTable()
        {
            if (!CLS_SQL.TableExists("FacturaEncabezado", ConnectionString))
                //** Crear patch a la base de datos de KIOSKO - facturas **//
                CLS_InterfaseGenericSQLBAL.CreateDatabaseTables(ConnectionString);

            return true;
        }

        /// <summary>
        /// Only the first sheet of the file is read. DtTickets starts as null and becomes a
        /// four-column table (RFC, Serie, Ticket, ClaveCliente) only once the sheet has data; a
        /// file with no tables throws the "no information" exception instead.
        /// </summary>
        public bool ImportTicketsToKiosko(CLS_EmisorInfo Emisor, string TicketFileName, out DataTable DtTickets)
        {
            try
            {
                DtTickets = null;

                DataSet DtsExcel = PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(TicketFileName);

                if (DtsExcel != null && DtsExcel.Tables.Count > 0)
                {
                    DataTable DtDataToImport = DtsExcel.Tables[0];
                    
                    #region Obtenemos la estructura de la tabla a crear
                    DtTickets = new DataTable();
                    DtTickets.Columns.AddRange(
                            new DataColumn[]{
                                new DataColumn("RFC", typeof(string)),
                                new DataColumn("Serie", typeof(string)),
                                new DataColumn("Ticket", typeof(string)),
                                new DataColumn("ClaveCliente", typeof(string))
                            }
                        );
                    #endregion

                    #region Verificamos la cantidad de columnas como las columnas requeridas en el archivo
                    // The header check has two steps. Columns Tipo, Ticket, Importe fail the count
                    // test (3 < 4). Tipo, Ticket, Monto, Fecha pass the count but fail the name
                    // loop at "importe". Names are lowercased before comparing, so TICKET matches
                    // ticket, and extra columns are allowed.
                    string[] requiredheader = new string[] { "tipo", "ticket", "importe", "fecha" };
                    if (DtDataToImport.Columns.Count < requiredheader.Count())
                    {
                        throw new Exception("El archivo no contiene las columnas necesarias.");
                    }

                    DataColumnCollection columns = DtDataToImport.Columns;
                    foreach (var item in requiredheader)
                    {
                        bool existe = false;
                        foreach (DataColumn column in DtDataToImport.Columns)
                        {
                            if (column.ColumnName.ToLower() == item)
                                existe = true;
                        }
                        if(!existe)
                            throw new Exception(string.Format("El archivo no contiene la estructura valida. [{0}]", item));
                    } 
                    #endregion

                    //Create connection
                    SqlConnection conn = new SqlConnection(ConnectionString);
                    
                    // Rows whose ticket cell is blank or whitespace are skipped, so empty trailing
                    // rows insert nothing.
                    foreach (DataRow Rowitem in DtDataToImport.Rows)
                    {
                        if (Rowitem != null && Rowitem["ticket"] != null && Rowitem["ticket"].ToString().Trim() != string.Empty)
                        {
                            /*Insertar nuevo registro*/
                            SqlCommand comm = new SqlCommand();
                            comm.CommandText = "usp_GOLDENINSERTTICKET";
                            comm.CommandType = CommandType.StoredProcedure;
                            comm.Connection = conn;
                            // Each ticket is inserted under the issuer's RFC (its Code), the one
                            // written to DtTickets too.
                            comm.Parameters.AddWithValue("@RFC", Emisor.Code);
                            comm.Parameters.AddWithValue("@SERIE", Emisor.Serie);
                            comm.Parameters.AddWithValue("@TICKET", Rowitem["ticket"]);
                            comm.Parameters.AddWithValue("@IMPORTE", Rowitem["importe"]);
                            // The payment method sent is the trimmed "tipo" text, or an empty
                            // string when that cell is blank.
                            comm.Parameters.AddWithValue("@METODOPAGO", (Rowitem["tipo"].ToString().Trim() != string.Empty ? Rowitem["tipo"].ToString().Trim() : ""));
                            // The date stored is the ticket's, the sheet's "fecha" column.
                            comm.Parameters.AddWithValue("@FECHA", Rowitem["fecha"]);
                            // The "nombre" and "ClaveCliente" columns are optional; when a column
                            // is absent, an empty string is sent instead.
                            comm.Parameters.AddWithValue("@NOMBRE", (columns.Contains("nombre") ? Rowitem["nombre"].ToString().Trim() : String.Empty));
                            comm.Parameters.AddWithValue("@CLAVE_CLIENTE", (columns.Contains("ClaveCliente") ? Rowitem["ClaveCliente"].ToString().Trim() : String.Empty));
                            // The connection is opened and closed around each insert, with no
                            // transaction spanning the loop. If a later row throws, the rows
                            // inserted before it stay in the database.
                            conn.Open();
                            int returnValue = comm.ExecuteNonQuery();
                            conn.Close();//close connection

                            //Solo agregamos a la lista de producios exitosos los clientes que tengan clave diferente de vacío.
                            if (columns.Contains("ClaveCliente") && Rowitem["ClaveCliente"].ToString().Trim() != string.Empty)
                                DtTickets.Rows.Add(Emisor.Code, Emisor.Serie, Rowitem["ticket"], Rowitem["ClaveCliente"]);                            
                        }
                    }
                }
                else
                {
                    throw new Exception("El archivo seleccionado no contiene informacion.");
                }

                // The result is true once the loop ends; skipped rows and rows without a customer
                // key do not change it.
                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// The date range is passed unchanged to CLS_TicketDAL, which builds the table.
        /// </summary>
        public DataTable GetNonProcessedTicketsTable(DateTime FechaInicial, DateTime FechaFinal)
        {
            try
            {
                var Dal = new CLS_TicketDAL() { ConnectionString = ConnectionString };

                return Dal.GetNonProcessedTicketsTable(FechaInicial, FechaFinal);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Returns whatever value CLS_TicketDAL.DeleteTicket gives back for this id.
        /// </summary>
        public int DeleteTicket(int TicketId)
        {
            try
            {
                var Dal = new CLS_TicketDAL() { ConnectionString = ConnectionString };

                return Dal.DeleteTicket(TicketId);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
        #endregion     
    }
}
