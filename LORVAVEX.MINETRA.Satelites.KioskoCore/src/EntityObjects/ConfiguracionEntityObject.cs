/*
 * Holds database settings: the server, user and password, the names of the kiosk, Dalvatix and
 * Estuder databases, and a connection string for each. Construction sets every name to empty and
 * loads the three connection strings from the application's configuration file. After that, any
 * property can be overwritten.
 */
using LORVAVEX.PROCNASA;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects
{ 
    public class ConfiguracionEntityObject
    {
        #region Attributes
        private string _ServerDatabase;
        private string _UserDatabase;
        private string _PasswordDatabase;
        private string _KioskoDatabase;
        private string _DalvatixDatabase;
        private string _EstuderDatabase;        
        private string _KioskoConnectionString;
        private string _DalvatixConnectionString;
        private string _EstuderConnectionString;
        #endregion

        #region Properties
        public string ServerDatabase {
            get { return _ServerDatabase; }
            set { _ServerDatabase = value; }
        }
        public string UserDatabase
        {
            get { return _UserDatabase; }
            set {_UserDatabase = value;}
        }
        public string PasswordDatabase
        {
            get { return _PasswordDatabase; }
            set { _PasswordDatabase = value; }
        }
        /// <summary>
        /// SystemDatabase is backed by _KioskoDatabase, so the system database name and the kiosk
        /// database name are one value.
        /// </summary>
        public string SystemDatabase
        {
            get { return _KioskoDatabase; }
            set { _KioskoDatabase = value; }
        }
        public string DalvatixDatabase
        {
            get { return _DalvatixDatabase; }
            set { _DalvatixDatabase = value; }
        }
        public string EstuderDatabase
        {
            get { return _EstuderDatabase; }
            set { _EstuderDatabase = value; }
        }        
        public string KioskoConnectionString
        {
            get { return _KioskoConnectionString; }
            set { _KioskoConnectionString = value; }
        }
        public string DalvatixConnectionString
        {
            get { return _DalvatixConnectionString; }
            set { _DalvatixConnectionString = value; }
        }
        public string EstuderConnectionString
        {
            get { return _EstuderConnectionString; }
            set { _EstuderConnectionString = value; }
        }
        #endregion

        #region Constructores
        public ConfiguracionEntityObject()
        {
            // Names start empty rather than null, so callers can read them before they are set.
            _ServerDatabase = string.Empty;
            _UserDatabase = string.Empty;
            _PasswordDatabase = string.Empty;
            _KioskoDatabase   = string.Empty;
            _DalvatixDatabase = string.Empty;
            _EstuderDatabase = string.Empty;

            // Each of the three entries must exist in the config's connectionStrings section. The
            // indexer returns null for a missing name, and reading ConnectionString from null
            // throws NullReferenceException, so construction fails.
            _KioskoConnectionString   = System.Configuration.ConfigurationManager.ConnectionStrings["KioskoConnectionString"].ConnectionString;
            _DalvatixConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings["DalvatixConnectionString"].ConnectionString;
            _EstuderConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings["EstuderConnectionString"].ConnectionString;
        }
        #endregion
    }
}
