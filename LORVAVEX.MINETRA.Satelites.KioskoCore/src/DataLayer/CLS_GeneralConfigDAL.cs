/*
 * Reads the kiosk's general configuration from the table named by HeaderTableName and turns its
 * first row into a CLS_GeneralConfigInfo. The constructor takes the connection string from
 * GLOBAL.CONFIG when that holds a non-empty one. Otherwise a caller must set ConnectionString
 * before either query method runs. GetGeneralConfigInfo() fetches the row through SqlHelper and
 * passes it to the DataRow overload, which maps it column by column. GetDocumentNumber reads only
 * num_Doc from the same table.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

using LORVAVEX.PROCNASA.DataAccess;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;
using LORVAVEX.PROCNASA;


namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    public class CLS_GeneralConfigDAL
    {
        
        /// <summary>
        /// BookName and HeaderTableName hold the same text, and only HeaderTableName is used by the
        /// queries in this class.
        /// </summary>
        public const string BookName = "eKioskoGeneralCfg";
        public const string HeaderTableName = "eKioskoGeneralCfg";
                            
        private string mConnectionString;
        
        public string ConnectionString
        {
            get
            {
                return mConnectionString;
            }
            set
            {
                mConnectionString = value;
            }
        }
        
        public CLS_GeneralConfigDAL()
        {
             
            // When GLOBAL.CONFIG is null or its SystemConnectionString is empty, ConnectionString
            // stays null until a caller assigns it.
            if (GLOBAL.CONFIG != null && !string.IsNullOrEmpty(GLOBAL.CONFIG.SystemConnectionString))
                this.ConnectionString = GLOBAL.CONFIG.SystemConnectionString;
        }

        public int GetDocumentNumber()
        {
            string query = string.Format("select top 1 num_Doc from {0};", HeaderTableName);

            object oresult = SqlHelper.ExecuteScalar(query, this.ConnectionString);
            // A null scalar gives 0. Otherwise the trimmed text must parse as an int or int.Parse
            // throws, so " 42 " returns 42.
            if (oresult != null)
                return int.Parse(oresult.ToString().Trim());

            return 0;
        }

       /// <summary>
       /// Each numeric column is parsed only when it is not DBNull, so a NULL column leaves that
       /// property at whatever value CLS_GeneralConfigInfo gives it by default.
       /// </summary>
       public CLS_GeneralConfigInfo GetGeneralConfigInfo(System.Data.DataRow Row)
        {
            if (Row != null)
            {
                CLS_GeneralConfigInfo Info = new CLS_GeneralConfigInfo();
                                
                // TicketMask has no DBNull check, and DBNull.Value.ToString() returns an empty
                // string, so a NULL mask becomes "".
                Info.TicketMask= Row["TicketMask"].ToString().Trim();
                // Flag columns set true only when they parse to exactly 1, so 0, 2 or -1 leave the
                // property unchanged, while non-integer text throws.
                if (Row["RemoveTicketLeftZeros"] != DBNull.Value)
                    if (int.Parse(Row["RemoveTicketLeftZeros"].ToString().Trim()) == 1)
                        Info.RemoveTicketLeftZeros = true;

                if (Row["ComercioCharacterLength"] != DBNull.Value)
                    Info.ComercioCharacterLength = int.Parse(Row["ComercioCharacterLength"].ToString().Trim());

                if (Row["ComercioCharacterStart"] != DBNull.Value)
                    Info.ComercioCharacterStart = int.Parse(Row["ComercioCharacterStart"].ToString().Trim());
                
                if (Row["TicketCharacterLength"] != DBNull.Value)
                    Info.TicketCharacterLength= int.Parse(Row["TicketCharacterLength"].ToString().Trim());

                if (Row["TicketCharacterStart"] != DBNull.Value)
                    Info.TicketCharacterStart = int.Parse(Row["TicketCharacterStart"].ToString().Trim());

                if (Row["TotalCharacterLength"] != DBNull.Value)
                    Info.TotalCharacterLength = int.Parse(Row["TotalCharacterLength"].ToString().Trim());

                if (Row["TotalCharacterStart"] != DBNull.Value)
                    Info.TotalCharacterStart = int.Parse(Row["TotalCharacterStart"].ToString().Trim());

                if (Row["ShowInvoiceAfterGeneration"] != DBNull.Value)
                    if (int.Parse(Row["ShowInvoiceAfterGeneration"].ToString().Trim()) == 1)
                        Info.ShowInvoiceAfterGeneration = true;

                return Info;
            }
            // Reached only when Row is null.
            throw new Exception("No recibí el objeto de datos con la configuración del emisor");            
            
        }

    public CLS_GeneralConfigInfo GetGeneralConfigInfo()
    {
        string query = string.Format("select top 1 * from {0};", HeaderTableName);

        System.Data.DataTable odt = SqlHelper.ExecuteDatatable(query, this.ConnectionString);
        // No table or zero rows returns null, so callers must check the result, unlike the DataRow
        // overload, which throws on a null row.
        if (!((odt == null) || odt.Rows.Count <= 0))    
            return GetGeneralConfigInfo(odt.Rows[0]);
        return null;
    }
           

    }
}
