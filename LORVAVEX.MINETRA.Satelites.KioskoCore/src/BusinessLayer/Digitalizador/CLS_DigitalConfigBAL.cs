/*
 * Gives callers the digitizer configuration record by forwarding to one data-layer object made
 * with each instance; ConnectionString reads and writes that object's property instead of a copy,
 * so a value set there carries into the GetEntityObject calls that follow.
 */
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador;
using System.Security.Cryptography;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.Digitalizador
{
    public class CLS_DigitalConfigBAL
    {
        #region Constructors
        public string ConnectionString
        {
            get
            {
                return DigitalConf.ConnectionString;
            }
            set
            {
                DigitalConf.ConnectionString = value;
            }
        }
        #endregion

        #region Metodos
        public CLS_DigitalConfigInfo GetEntityObject()
        {
            return DigitalConf.GetEntityObject();
        }
        #endregion

        #region Variables
        /// <summary>
        /// Created once and never replaced, so its connection string persists across calls.
        /// </summary>
        private CLS_DigitalConfigDAL DigitalConf = new LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador.CLS_DigitalConfigDAL();
        private const string BookName = "Digital_Config";
        #endregion
    }
}
