/*
 * Reads the document-type records of the book named by BookName from a table whose name
 * CLS_MAESTRA.GetHeaderTableName resolves on every call. ConnectionString is used for that lookup
 * and for each SqlHelper query, so it must be set first. Lookup by number and the filtered search
 * both map rows through GetEntityObject(DataRow), while GetDocumentTiposTable returns raw rows.
 * Every public method catches any exception and rethrows a new one whose message starts with the
 * class and method name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using LORVAVEX.EVRERA.DataAccess;
using LORVAVEX.EVRERA;
using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;
using System.Data;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador
{
    public class CLS_DigitalDoctosTiposDAL
    {
        #region Propiedades
        /// <summary>
        /// Copied into each CLS_MAESTRA instance and passed to every SqlHelper call.
        /// </summary>
        public string ConnectionString { get; set; }
        /// <summary>
        /// Key handed to GetHeaderTableName to get the physical table name.
        /// </summary>
        public const string BookName = "Digital_DoctosTipos";
        #endregion

        /// <summary>
        /// Returns the row whose num_doc equals Id as an entity, or null when no row matches. A
        /// missing header table raises an exception instead.
        /// </summary>
        public CLS_DigitalDoctosTiposInfo GetEntityObject(int Id)
        {
            try
            {
                CLS_MAESTRA book = new CLS_MAESTRA() { ConnectionString = ConnectionString };
                string tableName = book.GetHeaderTableName(BookName);
                if (!string.IsNullOrEmpty(tableName)) // Existe la tabla
                {
                    string sql = string.Format("Select * From {0} Where num_doc = {1}", tableName, Id);
                    System.Data.DataTable tbl = SqlHelper.ExecuteDatatable(sql, ConnectionString);
                    if (tbl != null && tbl.Rows.Count > 0)
                    {
                        // Only the first row is used; any other rows with the same number are
                        // ignored.
                        return GetEntityObject(tbl.Rows[0]);
                    }
                }
                else
                    throw new Exception(string.Format("No encontré la tabla de encabezado del book {0}", BookName));

                return null;
            }
            catch (Exception ex)
            {
                // The not-found exception thrown above is also caught here, so callers see it with
                // this prefix added in front.
                throw new Exception(string.Format("CLS_DigitalDoctosTiposDAL.GetEntityObject: {0}", ex.Message));
            }
        }

        /// <summary>
        /// Esta función le pasas la referencia de la fila de la tabla
        /// y te regresa el objeto de la clase correspondiente
        /// </summary>
        /// <param name="Row">DataRow Es la referencia a la fila que se va a leer</param>
        /// <returns>Regresa el objeto de la clase correspondinte</returns>
        public CLS_DigitalDoctosTiposInfo GetEntityObject(System.Data.DataRow Row)
        {
            try
            {
                if (Row != null)
                {
                    CLS_DigitalDoctosTiposInfo entity = new CLS_DigitalDoctosTiposInfo();
                    // A DBNull NUM_DOC turns into an empty string, so Id keeps the value the
                    // constructor gave it.
                    if (!string.IsNullOrEmpty(Row["NUM_DOC"].ToString()))
                        entity.Id = Convert.ToInt32(Row["NUM_DOC"]);
                    // String columns are trimmed, and DBNull values become empty strings through
                    // ToString. A column missing from the row makes the indexer throw, and the
                    // catch below rewraps that error.
                    entity.ClavePadre = Row["ClavePadre"].ToString().Trim();
                    entity.ClaveDocto = Row["ClaveDocto"].ToString().Trim();
                    entity.Descripcion = Row["Descripcion"].ToString().Trim();
                    entity.CveEquivalencia_ERP = Row["ClaveEquivalenc"].ToString().Trim();
                    return entity;
                }
                else
                    throw new Exception("No recibí el parámetro correctamente.");
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("CLS_DigitalDoctosTiposDAL.GetEntityObject: {0}", ex.Message));
            }
        }//GetEntityObject

        /// <summary>
        /// Query by example: each property that differs from a freshly built
        /// CLS_DigitalDoctosTiposInfo adds an equality condition, joined with and. Returns matches
        /// ordered by NUM_DOC, or null when nothing matches.
        /// </summary>
        public List<CLS_DigitalDoctosTiposInfo> FindBy(CLS_DigitalDoctosTiposInfo DigitalDoctosTiposInfo)
        {
            try
            {
                if (DigitalDoctosTiposInfo != null)
                {
                    CLS_MAESTRA book = new CLS_MAESTRA() { ConnectionString = ConnectionString };
                    String tableName = book.GetHeaderTableName(BookName);

                    if (!String.IsNullOrEmpty(tableName)) // Existe la tabla
                    {
                        // Used only as the reference for default values; a property left at its
                        // default adds no condition.
                        CLS_DigitalDoctosTiposInfo info = new CLS_DigitalDoctosTiposInfo();
                        StringBuilder conditions = new StringBuilder();

                        if (DigitalDoctosTiposInfo.Id != info.Id)
                        {
                            if (!String.IsNullOrEmpty(conditions.ToString().Trim()))
                                conditions.Append(" and ");
                            conditions.Append(String.Format("{0} = {1}", "NUM_DOC", DigitalDoctosTiposInfo.Id));
                        }

                        // Strings are compared trimmed and upper-cased, so a value that differs
                        // from the default only in case or spaces counts as unset. When it does
                        // differ, the untrimmed value goes through Funciones.sqlEscape and is
                        // quoted.
                        if (DigitalDoctosTiposInfo.ClavePadre.Trim().ToUpper() != info.ClavePadre.Trim().ToUpper())
                        {
                            if (!String.IsNullOrEmpty(conditions.ToString().Trim()))
                                conditions.Append(" and ");
                            conditions.Append(String.Format("{0} = '{1}'", "ClavePadre", Funciones.sqlEscape(DigitalDoctosTiposInfo.ClavePadre)));
                        }

                        if (DigitalDoctosTiposInfo.ClaveDocto.Trim().ToUpper() != info.ClaveDocto.Trim().ToUpper())
                        {
                            if (!String.IsNullOrEmpty(conditions.ToString().Trim()))
                                conditions.Append(" and ");
                            conditions.Append(String.Format("{0} = '{1}'", "ClaveDocto", Funciones.sqlEscape(DigitalDoctosTiposInfo.ClaveDocto)));
                        }

                        if (DigitalDoctosTiposInfo.Descripcion.Trim().ToUpper() != info.Descripcion.Trim().ToUpper())
                        {
                            if (!String.IsNullOrEmpty(conditions.ToString().Trim()))
                                conditions.Append(" and ");
                            conditions.Append(String.Format("{0} = '{1}'", "Descripcion", Funciones.sqlEscape(DigitalDoctosTiposInfo.Descripcion)));
                        }

                        if (DigitalDoctosTiposInfo.CveEquivalencia_ERP.Trim().ToUpper() != info.CveEquivalencia_ERP.Trim().ToUpper())
                        {
                            if (!String.IsNullOrEmpty(conditions.ToString().Trim()))
                                conditions.Append(" and ");
                            conditions.Append(String.Format("{0} = '{1}'", "ClaveEquivalenc", Funciones.sqlEscape(DigitalDoctosTiposInfo.CveEquivalencia_ERP)));
                        }

                        // Example: if only ClaveDocto is set to X, the clause becomes ClaveDocto =
                        // 'X' and num_doc > 0. If nothing is set, the clause is just num_doc > 0.
                        if (!string.IsNullOrEmpty(conditions.ToString()))
                        {
                            conditions.Append(" and ");
                        }
                        // Always appended, so the Where clause is never empty and rows with
                        // num_doc of zero or less are never returned.
                        conditions.Append("num_doc > 0");

                        String sql = String.Format("Select * From {0} Where {1} Order by {2};", tableName, conditions.ToString(), "NUM_DOC");
                        System.Data.DataTable tbl = SqlHelper.ExecuteDatatable(sql, ConnectionString);
                        if (tbl != null && tbl.Rows.Count > 0)
                        {
                            List<CLS_DigitalDoctosTiposInfo> lista = new List<CLS_DigitalDoctosTiposInfo>();
                            foreach (System.Data.DataRow row in tbl.Rows)
                            {
                                lista.Add(GetEntityObject(row));
                            }//foreach System.Data.DataRow row in tbl.Rows
                            return lista;
                        }
                    }
                    // Unlike GetEntityObject(int), a missing header table returns null here, the
                    // same result as no matches; it never returns an empty list.
                    return null;

                }
                else
                    throw new Exception("CLS_DigitalDocumentsDAL.FindBy: No recibí una referencia del objeto");
            }
            catch (Exception ex)
            {
                // The message is written to the console before the rethrow.
                String message = String.Format("CLS_DigitalDocumentsDAL.FindBy: {0}", ex.Message);
                Console.WriteLine(message);
                throw new Exception(message);
            }
        }//FindBy

        /// <summary>
        /// Obtenemos la tabla con todos los tipos de documentos
        /// </summary>
        /// <returns></returns>
        public System.Data.DataTable GetDocumentTiposTable()
        {
            try
            {
                CLS_MAESTRA book = new CLS_MAESTRA() { ConnectionString = ConnectionString };
                String tableName = book.GetHeaderTableName(BookName);
                if (!String.IsNullOrEmpty(tableName))
                {
                    // Returns every column of the rows with num_doc above zero, without mapping
                    // them to entities.
                    String sql = String.Format("select * from {0} where num_doc > 0;", tableName);
                    return SqlHelper.ExecuteDatatable(sql, ConnectionString);
                }
                else
                    throw new Exception(string.Format("No encontré la tabla de encabezado del book {0}", BookName));
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("CLS_DigitalDoctosTiposDAL.GetDocumentTiposTable: {0}", ex.Message));
            }
        }
    }
}
