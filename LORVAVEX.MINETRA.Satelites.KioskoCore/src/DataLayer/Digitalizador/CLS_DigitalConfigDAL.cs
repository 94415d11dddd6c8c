/*
 * Loads the digitizer's configuration from the header table of book Digital_Config. The
 * constructor takes the connection string from the global system configuration when one is set.
 * GetEntityObject first asks CLS_MAESTRA for the book's table name and throws when it gets none.
 * It then reads a single row and maps it to a CLS_DigitalConfigInfo, or returns null when the
 * table has no rows.
 */
using System;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador
{
    /// <summary>
    /// The digitizer's configuration, one document of book Digital_Config.
    /// </summary>
    public class CLS_DigitalConfigDAL
    {
        public const string BookName = "Digital_Config";

        public string ConnectionString { get; set; }

        public CLS_DigitalConfigDAL()
        {
            // When the global configuration or its system connection string is missing,
            // ConnectionString stays null, and a caller must set it before GetEntityObject.
            if (LORVAVEX.PROCNASA.GLOBAL.CONFIG != null && !string.IsNullOrEmpty(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString))
                this.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;
        }

        /// <summary>
        /// The first configuration document; null when there is none.
        /// </summary>
        public CLS_DigitalConfigInfo GetEntityObject()
        {
            string TableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
            if (string.IsNullOrEmpty(TableName))
                throw new Exception(string.Format("CLS_DigitalConfigDAL.GetEntityObject: No encontré la tabla de encabezado del book {0}", BookName));
            // Rows numbered zero or below are skipped, and TOP 1 with ORDER BY picks the lowest
            // positive NUM_DOC: with documents 3 and 7, document 3 is used.
            DataTable Dt = CLS_Db.Table(this.ConnectionString, "SELECT TOP 1 * FROM " + TableName + " WHERE NUM_DOC > 0 ORDER BY NUM_DOC");
            if (Dt.Rows.Count == 0)
                return null;
            // A DBNull in the Id column makes Convert.ToInt32 throw InvalidCastException, while a
            // DBNull text column turns into an empty string.
            return new CLS_DigitalConfigInfo
            {
                Id = Convert.ToInt32(Dt.Rows[0][CLS_DigitalConfigInfo.FieldName.Id]),
                DirectorioEntrada = Dt.Rows[0][CLS_DigitalConfigInfo.FieldName.DirectorioEntrada].ToString().Trim(),
                FileExtension = Dt.Rows[0][CLS_DigitalConfigInfo.FieldName.FileExtension].ToString().Trim()
            };
        }
    }
}
