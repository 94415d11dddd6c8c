/*
 * Manages issuer records by passing lookups, searches, deletes and the connection string straight
 * to one data-access object that the constructor creates. It also describes how issuers are stored
 * and edited as a book: six template fields placed on a form, plus book metadata. Saving first
 * runs field validation, which throws on the first missing value, then inserts or updates
 * depending on whether the record already has an Id.
 */
using System;
using System.Collections.Generic;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    public class CLS_EmisorBAL
    {
        /// <summary>
        /// Used as the book name, the header table name and the template description, so these
        /// three always match.
        /// </summary>
        public const string BookName = "eKioskoEmisor";

        /// <summary>
        /// Each business object gets its own data-access instance, and every data call in this
        /// class goes through it.
        /// </summary>
        private CLS_EmisorDAL m_EmisorDAL;

        public CLS_EmisorBAL()
        {
            m_EmisorDAL = new CLS_EmisorDAL();
        }

        /// <summary>
        /// Stores nothing itself: reading or writing it reads or writes the data-access object's
        /// connection string.
        /// </summary>
        public string ConnectionString
        {
            get { return m_EmisorDAL.ConnectionString; }
            set { m_EmisorDAL.ConnectionString = value; }
        }

        public CLS_EmisorInfo GetEmisor(int Id)
        {
            return m_EmisorDAL.GetEmisor(Id);
        }

        /// <summary>
        /// Overload that looks the issuer up by its code instead of its numeric Id.
        /// </summary>
        public CLS_EmisorInfo GetEmisor(string Code)
        {
            return m_EmisorDAL.GetEmisor(Code);
        }

        #region ConfigurationBook

        /// <summary>
        /// Returns a new collection on each call, so callers may change it freely. Fields are
        /// stacked 20 units apart, from Y 5 down to Y 105, with tab order rising in steps of 5,
        /// from 5 to 30. Only Clave and Nombre set BaseField, with 1 and 2.
        /// </summary>
        public CLS_Template_Field_Collection GetFieldConfigurationList()
        {
            CLS_Template_Field_Collection Fields = new CLS_Template_Field_Collection();
            CLS_Template_Fields Field;

            #region Clave

            Field = new CLS_Template_Fields();
            Field.BaseField = 1;
            Field.Coord_X = 5;
            Field.Coord_Y = 5;
            Field.Description = "Clave:";
            Field.Documentation = "Clave de la configuración del emisor.";
            Field.FieldName = "Code";
            Field.FieldType = "CLAVE";
            Field.isMandatory = true;
            Field.SectionType = 'E';
            Field.TabIndex = 5;
            Field.Width = 112;
            Fields.Add(Field);

            #endregion


            #region Nombre

            Field = new CLS_Template_Fields();
            Field.BaseField = 2;
            Field.Coord_X = 5;
            Field.Coord_Y = 25;
            Field.Description = "Nombre:";
            Field.Documentation = "Nombre de la configuración del emisor.";
            Field.FieldName = "Name";
            Field.FieldType = "TEXTO";
            Field.isMandatory = true;
            Field.SectionType = 'E';
            Field.TabIndex = 10;
            Field.Width = 112;
            Fields.Add(Field);

            #endregion


            #region Descripcion

            Field = new CLS_Template_Fields();
            Field.Coord_X = 5;
            Field.Coord_Y = 45;
            Field.Description = "Descripcion:";
            Field.Documentation = "Descripcion de la configuración del emisor.";
            Field.FieldName = "Description";
            Field.FieldType = "TEXTO";
            Field.isMandatory = false;
            // Length is set only on the last four fields; Clave and Nombre leave it at its
            // default.
            Field.Length = 1000;
            Field.SectionType = 'E';
            Field.TabIndex = 15;
            Field.Width = 400;
            Fields.Add(Field);

            #endregion

            #region DalvatixProject

            Field = new CLS_Template_Fields();
            Field.Coord_X = 5;
            Field.Coord_Y = 65;
            Field.Description = "Proyecto Dalvatix:";
            Field.Documentation = "Id del proyecto de dalvatix que se utilizará para este emisor.";
            Field.FieldName = "DalvatixProjectId";
            Field.FieldType = "NUMERO";
            // Marked mandatory here; save also rejects any project id of zero or less.
            Field.isMandatory = true;
            Field.Length = 50;
            Field.Letter = "A";
            Field.SectionType = 'E';
            Field.TabIndex = 20;
            Field.Width = 112;
            Fields.Add(Field);

            #endregion

            #region Directorio Temporal

            Field = new CLS_Template_Fields();
            Field.Coord_X = 5;
            Field.Coord_Y = 85;
            Field.Description = "Directorio Temporal:";
            Field.Documentation = "Directorio Temporal para archivos temporales de este emisor.";
            Field.FieldName = "TempDirectory";
            Field.FieldType = "TEXTO";
            // The template marks this optional, but save still rejects an empty temporary
            // directory. The same holds for Serie below.
            Field.isMandatory = false;
            Field.Length = 255;
            Field.Letter = "";
            Field.SectionType = 'E';
            Field.TabIndex = 25;
            Field.Width = 400;
            Fields.Add(Field);

            #endregion
            #region Serie

            Field = new CLS_Template_Fields();
            Field.Coord_X = 5;
            Field.Coord_Y = 105;
            Field.Description = "Serie:";
            Field.Documentation = "Indica la serie que se utilizara para facturar.";
            Field.FieldName = "Serie";
            Field.FieldType = "TEXTO";
            Field.isMandatory = false;
            Field.Length = 50;
            Field.Letter = "";
            Field.SectionType = 'E';
            Field.TabIndex = 30;
            Field.Width = 112;
            Fields.Add(Field);

            #endregion

            return Fields;
        }

        /// <summary>
        /// The satellite name passes through unchanged into the structure; the book metadata and
        /// field list are built fresh on each call.
        /// </summary>
        public CLS_BookStructure GetBookStructure(string SateliteName)
        {
            CLS_BookInfo BookInfo = new CLS_BookInfo();
            BookInfo.Description = "Emisores";
            BookInfo.HeaderTableName = CLS_EmisorBAL.BookName;
            BookInfo.Name = CLS_EmisorBAL.BookName;

            CLS_Template Template = new CLS_Template();
            Template.Description = CLS_EmisorBAL.BookName;
            Template.Fields = GetFieldConfigurationList();
            string BookDescription = "Book para almacenar la informacion de los emisores del kiosko.";

            return new CLS_BookStructure(SateliteName, BookInfo, BookDescription, Template);
        }
        #endregion

        #region Metodos Publicos

        /// <summary>
        /// The sample record is given to the data layer, which decides how it is matched.
        /// </summary>
        public List<CLS_EmisorInfo> FindBy(CLS_EmisorInfo EmisorConfigInfo)
        {
            return m_EmisorDAL.FindBy(EmisorConfigInfo);
        }

        /// <summary>
        /// Id 0 marks a new record, and the result is whatever Insert returns. Any other Id is
        /// treated as existing: Update's result is ignored and the caller gets back the Id it
        /// passed in.
        /// </summary>
        public int save(CLS_EmisorInfo EmisorInfo)
        {
            try
            {
                if (ConfigurationisValid(EmisorInfo))
                {
                    if (EmisorInfo.Id == 0)
                    {
                        return m_EmisorDAL.Insert(EmisorInfo);
                    }
                    else
                    {
                        int id = m_EmisorDAL.Update(EmisorInfo);
                        return EmisorInfo.Id;
                    }
                }

            }
            catch (Exception E)
            {
                // Only the message is kept, prefixed with the method name. The original exception
                // type and its stack are not attached as an inner exception.
                throw new Exception("CLS_EmisorBAL.Save: " + E.Message);
            }
            return -1;
        }

        /// <summary>
        /// Checks run in a fixed order and the first failure throws. For example, a record with
        /// both Name and Serie empty reports only the name error. The method returns true or
        /// throws; it never returns false.
        /// </summary>
        private bool ConfigurationisValid(CLS_EmisorInfo EmisorInfo)
        {
            try
            {
                if (EmisorInfo == null)
                {
                    throw new Exception("No recibí la informacion del emisor.");
                }

                if (string.IsNullOrEmpty(EmisorInfo.Name))
                {
                    throw new Exception("Debe especificar el nombre del emisor.");
                }

                if (string.IsNullOrEmpty(EmisorInfo.Code))
                {
                    // The Code field, shown as "Clave" on the form, is reported to the user as the
                    // RFC.
                    throw new Exception("Debe especificar el RFC del emisor.");
                }

                
                if (string.IsNullOrEmpty(EmisorInfo.Serie))
                {
                    throw new Exception("Debe espesificar la Serie del Emisor.");
                }

                if (string.IsNullOrEmpty(EmisorInfo.TempDirectory))
                {
                    throw new Exception("Debe especificar un directorio temporal.");
                }

                // A new info object with no project id set (0) fails here.
                if (EmisorInfo.DalvatixProjectId <= 0)
                {
                    throw new Exception("Debe especificar el proyecto de Dalvatix.");
                }
            
                return true;
            }
            catch (Exception E)
            {
                // The message goes to the console before rethrowing; "throw E" restarts the
                // exception's stack trace at this method.
                Console.WriteLine("CLS_EmisorBAL.ConfigurationisValid: " + E.Message);
                throw E;
            }
        }

        #endregion




        /// <summary>
        /// Takes the record Id and returns the data layer's result without any check.
        /// </summary>
        public int Delete(int ConfigurationId)
        {
            return m_EmisorDAL.Delete(ConfigurationId);
        }






    }
}
