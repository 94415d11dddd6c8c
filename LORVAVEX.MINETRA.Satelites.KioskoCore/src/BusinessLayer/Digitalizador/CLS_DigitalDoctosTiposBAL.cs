/*
 * Looks up document types for the digitizer by forwarding each request unchanged to a single
 * data-layer object held by the instance. Setting ConnectionString writes straight onto that
 * object, so it affects every lookup made afterward, whether by id, by a filled-in record, or as a
 * whole table.
 */
using System;
using System.Collections.Generic;
using System.Data;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.Digitalizador
{

    public class CLS_DigitalDoctosTiposBAL
    {
        #region Constructors
        public string ConnectionString
        {
            get
            {
                return DigitalTipos.ConnectionString;
            }
            set
            {
                DigitalTipos.ConnectionString = value;
            }
        }
        #endregion

        #region Metodos

        public CLS_DigitalDoctosTiposInfo GetEntityObject(int Id)
        {
            return DigitalTipos.GetEntityObject(Id);
        }

        public List<CLS_DigitalDoctosTiposInfo> FindBy(CLS_DigitalDoctosTiposInfo DigitalDoctosTiposInfo)
        {
            return DigitalTipos.FindBy(DigitalDoctosTiposInfo);
        }

        public DataTable GetDocumentTiposTable()
        {
            return DigitalTipos.GetDocumentTiposTable(); 
        }

        #endregion

        #region Variables
        private const String BookName = "Digital_DoctosTipos";
        /// <summary>
        /// Shared by all three lookups and never replaced after construction, so the connection
        /// string set through the property stays with it.
        /// </summary>
        private CLS_DigitalDoctosTiposDAL DigitalTipos = new CLS_DigitalDoctosTiposDAL();
        #endregion
    }
}
