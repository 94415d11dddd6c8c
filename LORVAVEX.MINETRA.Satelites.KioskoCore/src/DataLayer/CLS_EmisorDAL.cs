/*
 * Reads and writes the kiosk's issuers. Every lookup goes through Select, which prepends NUM_DOC >
 * 0, so an issuer removed by Delete (its number negated) never comes back from GetEmisor or
 * FindBy. Insert and Update hand the six fields built by Values to the book functions, and Delete
 * changes NUM_DOC by direct SQL. All calls use ConnectionString, which the constructor fills from
 * global configuration when it can.
 */
using System;
using System.Collections.Generic;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    /// <summary>
    /// The kiosk's issuers, documents of book eKioskoEmisor (table eKioskoEmisor). A deleted issuer
    /// keeps its row with NUM_DOC negated.
    /// </summary>
    public class CLS_EmisorDAL
    {
        public string ConnectionString { get; set; }

        public CLS_EmisorDAL()
        {
            // When there is no global configuration or its system connection string is empty,
            // ConnectionString stays unset and must be assigned before any call.
            if (LORVAVEX.PROCNASA.GLOBAL.CONFIG != null && !string.IsNullOrEmpty(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString))
                this.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;
        }

        public CLS_EmisorInfo GetEmisor(int Id)
        {
            // Because Select also requires NUM_DOC > 0, a deleted issuer's id, or a negative one,
            // finds nothing and returns null.
            List<CLS_EmisorInfo> list = Select("NUM_DOC = @Id", "@Id", Id);
            return list.Count > 0 ? list[0] : null;
        }

        public CLS_EmisorInfo GetEmisor(string Code)
        {
            // When several live issuers share a code, the one with the lowest NUM_DOC is returned.
            List<CLS_EmisorInfo> list = Select("Code = @Code", "@Code", Code);
            return list.Count > 0 ? list[0] : null;
        }

        /// <summary>
        /// The issuers that match every value set in the criteria (Id, Code, Name, DalvatixProjectId,
        /// Serie); all of them when none is set.
        /// </summary>
        public List<CLS_EmisorInfo> FindBy(CLS_EmisorInfo EmisorInfo)
        {
            // Each criterion is skipped when its parameter holds the unset value, which is 0 for
            // numbers and '' for strings. Null strings become '' here so they also count as unset.
            // For example, Code "A1" with everything else empty returns every live issuer with
            // that code.
            return Select("(@Id = 0 OR NUM_DOC = @Id) AND (@Code = '' OR Code = @Code) AND (@Name = '' OR Name = @Name) AND (@Project = 0 OR DalvatixProjectId = @Project) AND (@Serie = '' OR Serie = @Serie)",
                "@Id", EmisorInfo.Id, "@Code", EmisorInfo.Code ?? "", "@Name", EmisorInfo.Name ?? "", "@Project", EmisorInfo.DalvatixProjectId, "@Serie", EmisorInfo.Serie ?? "");
        }

        public int Insert(CLS_EmisorInfo EmisorInfo)
        {
            // The number returned by the book insert is written back into EmisorInfo, so the
            // caller's object carries its new Id.
            EmisorInfo.Id = Functions.InsertinBook(CLS_EmisorBAL.BookName, Values(EmisorInfo), null, this.ConnectionString);
            return EmisorInfo.Id;
        }

        public int Update(CLS_EmisorInfo EmisorInfo)
        {
            // Id selects the document, passed separately from the field list that Values builds,
            // which is the same one Insert uses.
            return Functions.UpdateinBook(CLS_EmisorBAL.BookName, Values(EmisorInfo), null, EmisorInfo.Id, this.ConnectionString);
        }

        public int Delete(int Id)
        {
            // A second call with the same Id finds no positive NUM_DOC to match, so it changes
            // nothing.
            return CLS_Db.Execute(this.ConnectionString, "UPDATE " + CLS_EmisorBAL.BookName + " SET NUM_DOC = NUM_DOC * (-1) WHERE NUM_DOC = @Id AND NUM_DOC > 0", "@Id", Id);
        }

        private List<CLS_EmisorInfo> Select(string Condition, params object[] Args)
        {
            List<CLS_EmisorInfo> list = new List<CLS_EmisorInfo>();
            // Condition is joined after NUM_DOC > 0 with AND, so it must be a self-contained
            // predicate. Args are name/value pairs for its parameters.
            foreach (DataRow Row in CLS_Db.Table(this.ConnectionString, "SELECT * FROM " + CLS_EmisorBAL.BookName + " WHERE NUM_DOC > 0 AND " + Condition + " ORDER BY NUM_DOC", Args).Rows)
            {
                // Text columns are trimmed, and a null project id reads as 0, which FindBy treats
                // as unset.
                list.Add(new CLS_EmisorInfo
                {
                    Id = Convert.ToInt32(Row[CLS_EmisorInfo.FieldName.Id]),
                    Code = Row[CLS_EmisorInfo.FieldName.Code].ToString().Trim(),
                    Name = Row[CLS_EmisorInfo.FieldName.Name].ToString().Trim(),
                    Description = Row[CLS_EmisorInfo.FieldName.Description].ToString().Trim(),
                    DalvatixProjectId = Row[CLS_EmisorInfo.FieldName.DalvatixProjectId] == DBNull.Value ? 0 : Convert.ToInt32(Row[CLS_EmisorInfo.FieldName.DalvatixProjectId]),
                    TempDirectory = Row[CLS_EmisorInfo.FieldName.TempDirectory].ToString().Trim(),
                    Serie = Row[CLS_EmisorInfo.FieldName.Serie].ToString().Trim()
                });
            }
            return list;
        }

        private static List<CLS_FieldValues> Values(CLS_EmisorInfo EmisorInfo)
        {
            // Only Code is typed as a key field. Id is not in the list.
            return new List<CLS_FieldValues>
            {
                new CLS_FieldValues(CLS_EmisorInfo.FieldName.Code, EmisorInfo.Code, ModEnums.FieldType.AlfanumericoKey),
                new CLS_FieldValues(CLS_EmisorInfo.FieldName.Name, EmisorInfo.Name, ModEnums.FieldType.Alfanumerico),
                new CLS_FieldValues(CLS_EmisorInfo.FieldName.Description, EmisorInfo.Description, ModEnums.FieldType.Alfanumerico),
                new CLS_FieldValues(CLS_EmisorInfo.FieldName.DalvatixProjectId, EmisorInfo.DalvatixProjectId, ModEnums.FieldType.Numeric),
                new CLS_FieldValues(CLS_EmisorInfo.FieldName.TempDirectory, EmisorInfo.TempDirectory, ModEnums.FieldType.Alfanumerico),
                new CLS_FieldValues(CLS_EmisorInfo.FieldName.Serie, EmisorInfo.Serie, ModEnums.FieldType.Alfanumerico)
            };
        }
    }
}
