/*
 * Reads and adds notes on a digitized document through the notes data layer. Each method first
 * swaps the held data-layer object for a fresh one, carrying over the old object's connection
 * string, then calls it; because the ConnectionString property reads the current object, a value
 * set once persists across these replacements.
 */
using System.Data;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.Digitalizador
{
    public class CLS_DigitalNotesBAL
    {
        #region Constructors
        public string ConnectionString
        {
            get
            {
                return _DigitalNoteDAL.ConnectionString;
            }
            set
            {
                _DigitalNoteDAL.ConnectionString = value;
            }
        }
        #endregion

        #region Metodos

        public System.Data.DataTable GetDocumentNotesTable(CLS_DigitalDocumentsInfo DigitalDocumentInfo)
        {
            // The initializer reads the field before the assignment completes, so the new object
            // takes the previous object's connection string.
            _DigitalNoteDAL = new LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador.CLS_DigitalNotesDAL() { ConnectionString = _DigitalNoteDAL.ConnectionString };
            return _DigitalNoteDAL.GetDocumentNotesTable(DigitalDocumentInfo);
        }

        public int AddNote(CLS_DigitalDocumentsInfo DigitalDocumentInfo)
        {
            _DigitalNoteDAL = new LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador.CLS_DigitalNotesDAL() { ConnectionString = _DigitalNoteDAL.ConnectionString };
            return _DigitalNoteDAL.AddNote(DigitalDocumentInfo);
        }

        #endregion

        #region Variables
        private const string BookName = "Digital_Notes";
        private CLS_DigitalNotesDAL _DigitalNoteDAL = new CLS_DigitalNotesDAL();
        #endregion
    }
}
