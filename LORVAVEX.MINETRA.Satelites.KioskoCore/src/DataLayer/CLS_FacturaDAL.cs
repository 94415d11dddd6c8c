/*
 * Data access for kiosk invoices, using the connection string taken from the global configuration
 * at construction. The class looks up invoice ids by merchant key and control number, loads a
 * header row into CLS_FacturaInfo, changes the CFDXML column type in place, and returns invoice
 * tables. The tables are either a view filtered by contact or a union over every active
 * electronic-invoice block, limited to the user's client RFC. SQL is built as text and run through
 * SqlHelper.
 */
using System;
using System.Data;
using System.Text;
using System.Data.OleDb;
using System.Data.SqlClient;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;
using LORVAVEX.EVRERA.DataAccess;
using LORVAVEX.EVRERA;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    public class CLS_FacturaDAL
    {
        /// <summary>
        /// Book name of kiosk invoices. The header table name is the same string.
        /// </summary>
        public const string BookName = "eKioskoFactura";
        public const string HeaderTableName = BookName;

        #region Constructores

        /// <summary>
        /// The connection string stays null when there is no global configuration or its connection
        /// string is empty. In that case callers must set ConnectionString before running any
        /// query.
        /// </summary>
        public CLS_FacturaDAL()
        {
            if ((GLOBAL.CONFIG != null) && (!string.IsNullOrEmpty(GLOBAL.CONFIG.SystemConnectionString)))
                this.ConnectionString = GLOBAL.CONFIG.SystemConnectionString;          
        }
        #endregion

        #region Atributos y Propiedades

        private string m_CONNECTION_STRING;
        public string ConnectionString
        {
            get { return m_CONNECTION_STRING; }
            set { m_CONNECTION_STRING = value; }
        }

        #endregion

        #region Metodos

        /// <summary>
        /// Returns 0 when no row matches. Otherwise it returns the first Num_doc that ExecuteScalar
        /// yields for the merchant key and control number pair.
        /// </summary>
        public int GetInvoiceId(string CveComercio, string NoControl)
        {
            int lReturn = 0;
            CLS_MAESTRA lDataLayer = new CLS_MAESTRA()
                                           { ConnectionString = this.ConnectionString };
            // The table name is resolved from the book through CLS_MAESTRA, not taken from
            // HeaderTableName.
            string lHeaderTableName = lDataLayer.GetHeaderTableName(CLS_FacturaDAL.BookName);
            
            StringBuilder SBscript = new StringBuilder();
            SBscript.AppendLine(string.Format("select {0} from {1} ", CLS_FacturaInfo.FieldName.Id, lHeaderTableName));
            SBscript.AppendLine(string.Format("where {0} > 0 ", CLS_FacturaInfo.FieldName.Id));
            // Both values pass through Funciones.sqlEscape before they are placed inside quotes.
            SBscript.AppendLine(string.Format("and {0} = '{1}' ", CLS_FacturaInfo.FieldName.CveComercio, Funciones.sqlEscape(CveComercio)));
            SBscript.AppendLine(string.Format("and {0} = '{1}' ", CLS_FacturaInfo.FieldName.NoControl, Funciones.sqlEscape(NoControl)));
                                        
            // ExecuteScalar returns the first column of the first row, so duplicate pairs still
            // produce one id.
            object lResultado = SqlHelper.ExecuteScalar(SBscript.ToString(), this.ConnectionString);

            if (lResultado != null)
                lReturn = Int32.Parse(lResultado.ToString());
            else
                lReturn = 0;

            return lReturn;
        }

        /// <summary>
        /// Queries the table named by HeaderTableName directly. Returns null when the id matches no
        /// row, and maps only the first row.
        /// </summary>
        public CLS_FacturaInfo GetFacturaInfo(int FacturaId)
        {
            string strSqlCmd = String.Format("select * from {0} where {1} = '{2}';", CLS_FacturaDAL.HeaderTableName,
                CLS_FacturaInfo.FieldName.Id, FacturaId);

            DataTable lDataTable = SqlHelper.ExecuteDatatable(strSqlCmd, this.ConnectionString);
            
            if ((lDataTable != null) && (lDataTable.Rows.Count > 0))
            {
               return GetFacturaInfo(lDataTable.Rows[0]);
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Every column listed in CLS_FacturaInfo.FieldName must exist in the row, because DataRow
        /// throws on an unknown column name. Text columns that are DBNull become empty strings
        /// through ToString.
        /// </summary>
        public CLS_FacturaInfo GetFacturaInfo(DataRow Row)
        {
            if (Row == null)
                throw new Exception("No recibí el registro de datos para poder obtener los datos de la factura.");

            CLS_FacturaInfo lReturn = new CLS_FacturaInfo();
                        
            lReturn.CFDXML = Row[CLS_FacturaInfo.FieldName.CFDXML].ToString().Trim();
            lReturn.CveComercio = Row[CLS_FacturaInfo.FieldName.CveComercio].ToString().Trim();
            lReturn.EmisorRazonSocial = Row[CLS_FacturaInfo.FieldName.EmisorRazonSocial].ToString().Trim();
            lReturn.EmisorRFC = Row[CLS_FacturaInfo.FieldName.EmisorRFC].ToString().Trim();
            lReturn.Folio = Row[CLS_FacturaInfo.FieldName.Folio].ToString().Trim();

            // Numeric columns are parsed only when not DBNull. Otherwise the property keeps its
            // default of 0.
            if (Row[CLS_FacturaInfo.FieldName.Id] != DBNull.Value)
                lReturn.Id = Int32.Parse(Row[CLS_FacturaInfo.FieldName.Id].ToString().Trim());

            if (Row[CLS_FacturaInfo.FieldName.IdContacto] != DBNull.Value)
                lReturn.IdContacto = Int32.Parse(Row[CLS_FacturaInfo.FieldName.IdContacto].ToString().Trim());

            if (Row[CLS_FacturaInfo.FieldName.IVA] != DBNull.Value)
                lReturn.IVA = Decimal.Parse(Row[CLS_FacturaInfo.FieldName.IVA].ToString().Trim());

            lReturn.NoControl = Row[CLS_FacturaInfo.FieldName.NoControl].ToString().Trim();
            // The PDF column fills the PDFFileName property.
            lReturn.PDFFileName = Row[CLS_FacturaInfo.FieldName.PDF].ToString().Trim();

            lReturn.ReceptorRazonSocial = Row[CLS_FacturaInfo.FieldName.ReceptorRazonSocial].ToString().Trim();
            lReturn.ReceptorRFC = Row[CLS_FacturaInfo.FieldName.ReceptorRFC].ToString().Trim();
            
            if (Row[CLS_FacturaInfo.FieldName.RowId] != DBNull.Value)
                lReturn.RowId = Int32.Parse(Row[CLS_FacturaInfo.FieldName.RowId].ToString().Trim());                 

            lReturn.Serie = Row[CLS_FacturaInfo.FieldName.Serie].ToString().Trim();

            if (Row[CLS_FacturaInfo.FieldName.Subtotal] != DBNull.Value)
                lReturn.Subtotal = Decimal.Parse(Row[CLS_FacturaInfo.FieldName.Subtotal].ToString().Trim());

            if (Row[CLS_FacturaInfo.FieldName.Total] != DBNull.Value)
                lReturn.Total = Decimal.Parse(Row[CLS_FacturaInfo.FieldName.Total].ToString().Trim());

            return lReturn;
        }
        /// <summary>
        /// Changes CFDXML to text only while its current type is nvarchar. Once changed, the check
        /// fails and later runs do nothing. Throws when the book's header table can't be resolved.
        /// </summary>
        public void AlterTableFieldCFDXML()
        {
            CLS_MAESTRA lDataLayer = new CLS_MAESTRA() { ConnectionString = this.ConnectionString };
            string lHeaderTableName = lDataLayer.GetHeaderTableName(CLS_FacturaDAL.BookName);
            if (!string.IsNullOrEmpty(lHeaderTableName))
            {
                StringBuilder SBscript = new StringBuilder();
                SBscript.AppendLine(string.Format("if ((select top 1 data_type from INFORMATION_SCHEMA.COLUMNS where (table_name='{0}')and(column_name='{1}'))='nvarchar') ", lHeaderTableName, CLS_FacturaInfo.FieldName.CFDXML));
                SBscript.AppendLine(string.Format("     ALTER TABLE {0} ALTER COLUMN {1} text ", lHeaderTableName, CLS_FacturaInfo.FieldName.CFDXML));

                SqlHelper.ExecuteNonQuery(SBscript.ToString(), this.ConnectionString);
            }
            else
                throw new Exception(string.Format("No encontré la tabla de encabezado del book {0}", CLS_FacturaDAL.BookName));
        }

        /// <summary>
        /// Reads from the uvwKioskoFactura view for one contact, newest FechaAlta first.
        /// </summary>
        public DataTable GetAllInvoices(int Id)
        {
            string lScript = string.Format("SELECT * FROM [uvwKioskoFactura] WHERE (([IdContacto] = {0})) ORDER BY [FechaAlta] DESC",
                Id);

            return SqlHelper.ExecuteDatatable(lScript, this.ConnectionString);
        }

        /// <summary>
        /// Returns an empty DataTable when there are no active blocks with a description starting
        /// "eFact_Cfds". Otherwise it runs one query over all of them.
        /// </summary>
        public DataTable GetComprobantesByUsuarioKiosko(int UserId)
        {
            string lScript, lTableName;
            StringBuilder lQuery;
            DataTable lReturn = new DataTable();

            //Consulta las tablas dbENC<CVE_BLOQ> donde DES_BLOQ empieza con "eFact_Cfds"

            lScript = string.Format("select cve_bloq,des_bloq from dbCONF_BLOQ where (estatus='A') and (des_bloq like '{0}');", "eFact_Cfds%");
            DataTable lTblEmpresas = SqlHelper.ExecuteDatatable(lScript, this.ConnectionString);

            if ((lTblEmpresas != null) && (lTblEmpresas.Rows.Count > 0))
            {
                lScript = string.Empty;
                lQuery = new StringBuilder();

                foreach (DataRow lDataRow in lTblEmpresas.Rows)
                {
                    // For example, block codes 5 and 7 give tables dbENC5 and dbENC7, each queried
                    // with the same column list.
                    lTableName = string.Format("dbENC{0}", lDataRow["cve_bloq"].ToString());
                    // Columns are aliased to the kiosk invoice names. CveComercio and PDF are
                    // empty and IdContacto is 0, so every union branch has the same shape.
                    lQuery.AppendFormat("select f.NUM_DOC as Id,f.FHA_ALTA as FechaAlta,'' as CveComercio,f.NoControl,f.EmisorRFC,f.EmisorName as EmisorRazonSocial,f.ReceptorRFC,f.ReceptorName as ReceptorRazonSocial,'' as PDF,0 as IdContacto,f.SubTotal,f.IVA,f.Total,f.FolioSeries as Serie,f.FolioNumber as Folio,f.CFDXML,f.Email from {0} f ", lTableName);
                    // Rows are kept only when ReceptorRFC is the RFC of the client linked to the
                    // end user with NUM_DOC = UserId.
                    lQuery.AppendLine("where ReceptorRFC in (select c.RFC from eClient c ");
                    lQuery.AppendFormat("where c.NUM_DOC in (select u.ClientId from eEndUser u where u.NUM_DOC = {0}))", UserId);
                    lQuery.AppendLine(" union ");
                }

                lScript = lQuery.ToString();
                // Each branch ends with " union " and a line break, 9 characters with Windows line
                // endings. Cutting 8 removes "union" and the break from the last branch and leaves
                // a harmless space.
                lScript = lScript.Substring(0, lScript.Length - 8);
                // UNION also drops identical rows across blocks. Folio is converted to a number
                // for sorting, so within a series folio 9 comes before 10, not after it as text
                // would sort.
                lScript = string.Format("select * from ({0}) A order by [Serie],convert(numeric(18,0),[Folio])", lScript);
                
                lReturn = SqlHelper.ExecuteDatatable(lScript, this.ConnectionString);
            }

            return lReturn;
        }

        #endregion

    }
}
