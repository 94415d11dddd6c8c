/*
 * Reads the payment method catalog, Clave and Descripcion, from the eMetodoDePago table through
 * SqlHelper, using the ConnectionString the caller sets.
 */
using LORVAVEX.PROCNASA.DataAccess;
using System.Data;
using System.Data.SqlClient;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    public class CLS_MetodoPagoDAO
    {
        #region Constantes
        public const string BookName = "eMetodoDePago";       
        public const string HeaderTableName = "eMetodoDePago";
        #endregion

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

        #region Metodos

        public DataTable GetMetodos()
        {
            // Only rows with NUM_DOC above zero are returned; the table name comes from
            // HeaderTableName.
            string sql = string.Format("select Clave, Descripcion from {0} where NUM_DOC > 0", HeaderTableName);

            return SqlHelper.ExecuteDatatable(sql, ConnectionString);
        }
        #endregion
    }
}
