/*
 * Builds the description of the kiosk's general-configuration book. The description is a template
 * whose first field is a text mask, followed by a column of numeric fields, wrapped in book info
 * that takes its name and header table from CLS_GeneralConfigDAL. The caller supplies only the
 * satellite name, and nothing is read from or written to the database here.
 */
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    /// <summary>
    /// The kiosk's general configuration (book eKioskoGeneralCfg): how a ticket's text is read.
    /// </summary>
    public class CLS_GeneralConfigBAL
    {
        /// <summary>
        /// The book of the configuration, with one field per column CLS_GeneralConfigDAL reads; the
        /// flags and positions are numbers (1 turns a flag on).
        /// </summary>
        public CLS_BookStructure GetBookStructure(string SateliteName)
        {
            // The template's description is the book name, so the template and the book info both
            // carry CLS_GeneralConfigDAL.BookName.
            CLS_Template Template = new CLS_Template { Description = CLS_GeneralConfigDAL.BookName };
            // Each name here serves as both the field name and, with a colon appended, its label.
            // The order of the array sets screen position and tab order.
            string[] Numbers =
            {
                CLS_GeneralConfigInfo.DatabseFieldNames.RemoveTicketLeftZeros,
                CLS_GeneralConfigInfo.DatabseFieldNames.ComercioCharacterStart, CLS_GeneralConfigInfo.DatabseFieldNames.ComercioCharacterLength,
                CLS_GeneralConfigInfo.DatabseFieldNames.TicketCharacterStart, CLS_GeneralConfigInfo.DatabseFieldNames.TicketCharacterLength,
                CLS_GeneralConfigInfo.DatabseFieldNames.TotalCharacterStart, CLS_GeneralConfigInfo.DatabseFieldNames.TotalCharacterLength,
                CLS_GeneralConfigInfo.DatabseFieldNames.ShowInvoiceAfterGeneration
            };
            // The mask sits at Y 5 with tab index 5, above every numeric field and before them all
            // in tab order.
            Template.Fields.Add(new CLS_Template_Fields
            {
                BaseField = 1, Coord_X = 5, Coord_Y = 5, Description = "Máscara del ticket:", FieldName = CLS_GeneralConfigInfo.DatabseFieldNames.TicketMask,
                FieldType = "TEXTO", Length = 100, SectionType = 'E', TabIndex = 5, Width = 200
            });
            // Numeric fields step 20 down and 5 along in tab order. For example, i = 0 gives Y 25
            // and tab 10, and the eighth entry (i = 7) gives Y 165 and tab 45.
            for (int i = 0; i < Numbers.Length; i++)
                Template.Fields.Add(new CLS_Template_Fields
                {
                    Coord_X = 5, Coord_Y = 25 + 20 * i, Description = Numbers[i] + ":", FieldName = Numbers[i], FieldType = "NUMERO",
                    SectionType = 'E', TabIndex = 10 + 5 * i, Width = 112
                });

            CLS_BookInfo BookInfo = new CLS_BookInfo { Description = "Configuración general", HeaderTableName = CLS_GeneralConfigDAL.HeaderTableName, Name = CLS_GeneralConfigDAL.BookName };
            return new CLS_BookStructure(SateliteName, BookInfo, "Book para almacenar la configuración general del kiosko.", Template);
        }
    }
}
