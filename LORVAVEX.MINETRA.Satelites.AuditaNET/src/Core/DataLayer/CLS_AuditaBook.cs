using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core.DataLayer
{
    /// <summary>
    /// A book of AuditaNET in the system database (GLOBAL.CONFIG), declared by its key, description
    /// and fields ("Name[:TYPE]", TYPE TEXTO (default), NUMERO, FECHA, LOGICO or MEMO for long
    /// text); its header table is named by its key. The book is created or completed the first
    /// time the process uses it. Entities are written by their properties named as the fields.
    /// </summary>
    internal class CLS_AuditaBook
    {
        private static readonly HashSet<string> Verified = new HashSet<string>();
        private readonly string m_Key;
        private readonly string m_Description;
        private readonly string[] m_Fields;

        public CLS_AuditaBook(string Key, string Description, params string[] Fields)
        {
            m_Key = Key;
            m_Description = Description;
            m_Fields = Fields;
        }

        private static string ConnectionString
        {
            get { return LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString; }
        }

        /// <summary>
        /// The book's header table, the book created or completed when first used.
        /// </summary>
        public string HeaderTableName()
        {
            lock (Verified)
            {
                if (Verified.Add(m_Key + "|" + ConnectionString))
                {
                    CLS_Template template = new CLS_Template { Description = m_Description };
                    int y = 5;
                    foreach (string spec in m_Fields)
                    {
                        string[] parts = spec.Split(':');
                        string kind = parts.Length > 1 ? parts[1] : "TEXTO";
                        template.Fields.Add(new CLS_Template_Fields
                        {
                            FieldName = parts[0], Description = parts[0], FieldType = kind == "MEMO" ? "TEXTO" : kind, Length = kind == "MEMO" ? 8000 : 255,
                            SectionType = 'E', Coord_X = 5, Coord_Y = y, Width = 300, TabIndex = y
                        });
                        y += 21;
                    }
                    bool result = false;
                    new CLS_Book { ConnectionString = ConnectionString }.VerifyBookStruct(
                        new CLS_BookStructure("AuditaNET", new CLS_BookInfo { Name = m_Key, Description = m_Description, HeaderTableName = m_Key }, m_Description, template), ref result);
                }
            }
            return m_Key;
        }

        /// <summary>
        /// Stores the entity as a new document; returns its number.
        /// </summary>
        public int Insert(object Entity)
        {
            HeaderTableName();
            List<CLS_FieldValues> values = m_Fields.Select(f => f.Split(':')[0])
                .Select(name => new CLS_FieldValues(name, Entity.GetType().GetProperty(name).GetValue(Entity, null))).ToList();
            return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(m_Key, values, null, ConnectionString);
        }

        /// <summary>
        /// The documents (NUM_DOC &gt; 0) that meet the condition (parameters in name/value pairs),
        /// in document order.
        /// </summary>
        public DataTable Rows(string Condition, params object[] Args)
        {
            return CLS_Db.Table(ConnectionString, string.Format("SELECT * FROM [{0}] WHERE NUM_DOC > 0 AND ({1}) ORDER BY NUM_DOC", HeaderTableName(), Condition), Args);
        }
    }
}
