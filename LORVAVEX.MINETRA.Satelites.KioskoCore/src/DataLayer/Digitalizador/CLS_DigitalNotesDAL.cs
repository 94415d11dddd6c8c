using System;
using System.Collections.Generic;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador
{
    /// <summary>
    /// The notes of the digitized documents, documents of book Digital_Notes (DocumentoId, the
    /// note in Observaciones).
    /// </summary>
    public class CLS_DigitalNotesDAL
    {
        public const string BookName = "Digital_Notes";

        public string ConnectionString { get; set; }

        public CLS_DigitalNotesDAL()
        {
            if (LORVAVEX.PROCNASA.GLOBAL.CONFIG != null && !string.IsNullOrEmpty(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString))
                this.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;
        }

        /// <summary>
        /// The notes of the document, oldest first.
        /// </summary>
        public DataTable GetDocumentNotesTable(CLS_DigitalDocumentsInfo DigitalDocumentInfo)
        {
            string TableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
            return CLS_Db.Table(this.ConnectionString, "SELECT NUM_DOC, FHA_ALTA, USUARIO, DocumentoId, Observaciones FROM " + TableName +
                " WHERE NUM_DOC > 0 AND DocumentoId = @Id ORDER BY NUM_DOC", "@Id", DigitalDocumentInfo.Id);
        }

        /// <summary>
        /// Adds the document's Observaciones as a new note; returns its number.
        /// </summary>
        public int AddNote(CLS_DigitalDocumentsInfo DigitalDocumentInfo)
        {
            List<CLS_FieldValues> Fields = new List<CLS_FieldValues>
            {
                new CLS_FieldValues("DocumentoId", DigitalDocumentInfo.Id, ModEnums.FieldType.Numeric),
                new CLS_FieldValues("Observaciones", DigitalDocumentInfo.Observaciones, ModEnums.FieldType.Alfanumerico)
            };
            return Functions.InsertinBook(BookName, Fields, null, this.ConnectionString);
        }
    }
}
