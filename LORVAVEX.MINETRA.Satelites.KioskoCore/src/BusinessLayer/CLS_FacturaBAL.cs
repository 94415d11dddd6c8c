/*
 * Stores and reads kiosk invoices kept as documents in an internal book named by BookName, with
 * reads and table changes passed to CLS_FacturaDAL. Save looks up an existing invoice by
 * CveComercio and NoControl, reuses or creates its header row, copies the entity into it, saves
 * the document and attaches the PDF when the file exists on disk. GetFieldConfigurationList and
 * GetBookStructure describe the book and its header fields, and Save writes to columns with those
 * same names. VerifyKioskoOrderSendedTemplate creates the sent-invoice email template when it is
 * missing. The connection string is held by the DAL and handed to every book, attachment and email
 * object created here, so it must be set before any other call.
 */
using System;
using System.IO;
using System.Data;
using LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    public class CLS_FacturaBAL
    {

        #region " Variables Miembro "
        /// <summary>
        /// Name used to look the book up in Save and also as the book name, header table name and
        /// template description in GetBookStructure, so the two stay consistent only through this
        /// constant.
        /// </summary>
        public const string BookName = "eKioskoFactura";
        /// <summary>
        /// Key under which the sent-invoice email template is looked up and, if absent, saved; it
        /// is used as both Name and DisplayName.
        /// </summary>
        public const string KioskoFacturaSended = "Kiosko_FacturaSended";

        /// <summary>
        /// Created in the constructor and never replaced, so it is the single holder of the
        /// connection string for this instance.
        /// </summary>
        private CLS_FacturaDAL m_FacturaDAL;
        #endregion

        #region " Propiedades "

        /// <summary>
        /// Propiedad: ConnectionString
        /// Descrp: Cadena de Conexion a la base de datos.
        /// </summary>
        /// <value>Cadena de Conexion</value>
        /// <returns>Cadena de Conexion</returns>
        public string ConnectionString
        {
            // No separate field backs this property; reads and writes go straight to the DAL, and
            // every helper object built below is given this value.
            get
            {
                return m_FacturaDAL.ConnectionString;
            }
            set
            {
                m_FacturaDAL.ConnectionString = value;
            }
        }
        #endregion

        #region " Constructores "
        public CLS_FacturaBAL()
        {
            // The DAL exists from construction on, so ConnectionString can be assigned right after
            // new without a null reference.
            m_FacturaDAL = new CLS_FacturaDAL();
        }
        #endregion
        #region " Metodos Publicos "

        /// <summary>
        /// Funcion: GetFacturaInfo(int FacturaId)
        /// Descp: Recupera la entidad de la factura determinada
        /// </summary>
        /// <param name="FacturaId">Factura a Recuperar</param>
        /// <returns>Entidad de la factura</returns>
        public CLS_FacturaInfo GetFacturaInfo(int FacturaId)
        {
            // Passes the call straight to the DAL; nothing is checked or cached here.
            return m_FacturaDAL.GetFacturaInfo(FacturaId);
        }
        /// <summary>
        /// Funcion: Save
        /// Descrp: Guarda informacion de la factura
        /// </summary>
        /// <param name="FacturaInfo">Entidad de la Factura</param>
        /// <returns>Identificador de la Factura Guardada</returns>
        public int Save(CLS_FacturaInfo FacturaInfo)
        {
            // Starts at 0 but is always replaced by the saved Num_doc, or the method throws before
            // returning.
            int Result = 0;

            // Checked before any book lookup or database work, so a null entity touches nothing.
            if (FacturaInfo == null)
                throw new Exception("No recibí un objeto con la información de la factura.");

            // The book is resolved by BookName with the same connection string, and its info is
            // reused for the document wrapper and later for the attachment's book id.
            CLS_Book lBook = new CLS_Book() { ConnectionString = ConnectionString };
            CLS_BookInfo lBookInfo = lBook.GetBook(BookName);
            CLS_Book_Document book_d = new CLS_Book_Document(lBookInfo, ConnectionString);

            // An invoice counts as existing when the pair CveComercio and NoControl is already
            // stored; a result above 0 is its document number, for example 37, while 0 or a
            // negative value means a new invoice.
            int InvoiceId = m_FacturaDAL.GetInvoiceId(FacturaInfo.CveComercio, FacturaInfo.NoControl);

            DataRow header;
            if (InvoiceId >0) {
                // Loads document 37 into dtEnc, and the code then assumes its header is row 0, so
                // saving the same pair twice overwrites the first invoice instead of adding a
                // second one.
                book_d.SetNumDocto(InvoiceId);
                header = book_d.dtEnc.Rows[0];
            } else {
                // NewRow only creates a detached row from the table's schema; adding it to Rows is
                // what places it in dtEnc so the later Save and the read of Rows[0] can see it.
                header = book_d.dtEnc.NewRow();
                book_d.dtEnc.Rows.Add(header);
            }

            // Column names here must match the FieldName values in GetFieldConfigurationList; the
            // PDF column receives the file path, not the file contents.
            header["CveComercio"] = FacturaInfo.CveComercio;
            header["EmisorRazonSocial"] = FacturaInfo.EmisorRazonSocial;
            header["EmisorRFC"] = FacturaInfo.EmisorRFC;
            header["Folio"] = FacturaInfo.Folio;
            header["IdContacto"] = FacturaInfo.IdContacto;
            header["IVA"] = FacturaInfo.IVA;
            header["NoControl"] = FacturaInfo.NoControl;
            header["PDF"] = FacturaInfo.PDFFileName;
            header["ReceptorRazonSocial"] = FacturaInfo.ReceptorRazonSocial;
            header["ReceptorRFC"] = FacturaInfo.ReceptorRFC;
            header["Serie"] = FacturaInfo.Serie;
            header["Subtotal"] = FacturaInfo.Subtotal;
            header["Total"] = FacturaInfo.Total;
            header["CFDXML"] = FacturaInfo.CFDXML;

            // Writes the header first; HDRId and Num_doc are read only after this call, because
            // the attachment and the return value need the stored row.
            book_d.Save();

            // The saved header's id is what the PDF attachment is tied to.
            int hdrId = book_d.HDRId;
            CLS_FileFieldAttachmentBAL lFFAT = new CLS_FileFieldAttachmentBAL() { ConnectionString=ConnectionString };

            // A null or empty PDFFileName makes the FileInfo constructor throw, and by then the
            // header has already been saved.
            FileInfo fi = new FileInfo(FacturaInfo.PDFFileName);
            // When the file is missing the invoice is still saved, only without an attachment; the
            // upload uses section "E" and field "PDF", matching the header section and PDF field
            // defined for the template.
            if (fi.Exists)
                lFFAT.UploadFile(lBookInfo.Id, "E", hdrId, "PDF", "LORVAVEX", FacturaInfo.PDFFileName);
            // Num_doc is read back as text from the first header row and parsed, so "105" becomes
            // 105, and a null or non-numeric value throws here after the save.
            Result = int.Parse(book_d.dtEnc.Rows[0]["Num_doc"].ToString());

            // Written back into the caller's entity so it carries the stored number without a
            // second lookup.
            FacturaInfo.Id = Result;

            return Result;
        }

        /// <summary>
        /// Funcion: GetFieldConfigurationList
        /// Descrp: Recupera la lista de Campos que es necesaria para almacenar las facturas de tipo
        ///         CFD 2.0
        /// </summary>
        /// <returns>Coleccion de Campos</returns>
        public CLS_Template_Field_Collection GetFieldConfigurationList()
        {
            // Fields are added in display order, and every one is a header field with SectionType
            // 'E'.
            CLS_Template_Field_Collection lstField = new CLS_Template_Field_Collection();

            // CveComercio and NoControl are the only fields with a nonzero BaseField (1 and 2),
            // and they are the same pair Save uses to find an existing invoice.
            CLS_Template_Fields lField = new CLS_Template_Fields
            {
                BaseField = 1,
                Coord_X = 5,
                Coord_Y = 5,
                Description = "Clave Comercio:",
                Documentation = "Clave del Comercio.",
                FieldName = "CveComercio",
                FieldType = "CLAVE",
                isMandatory = true,
                SectionType = 'E',
                TabIndex = 5,
                Width = 112
            };

            lstField.Add(lField);

            // Each following field sits lower on the form: here Coord_Y moves from 5 to 25 and
            // TabIndex from 5 to 10, with the same X position and width of 112.
            lField = new CLS_Template_Fields
            {
                BaseField = 2,
                Coord_X = 5,
                Coord_Y = 25,
                Description = "No. Control:",
                Documentation = "Numero de control.",
                FieldName = "NoControl",
                FieldType = "CLAVE",
                isMandatory = true,
                SectionType = 'E',
                TabIndex = 10,
                Width = 112
            };

            lstField.Add(lField);

            // IdContacto is the first numeric field and gets Letter "A"; the later numeric fields
            // Subtotal, IVA and Total get "B", "C" and "D".
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 65,
                Description = "Id Contacto:",
                Documentation = "Id del Contacto",
                FieldName = "IdContacto",
                FieldType = "NUMERO",
                isMandatory = true,
                Letter = "A",
                SectionType = 'E',
                TabIndex = 15,
                Width = 112
            };

            lstField.Add(lField);
           
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 85,
                Description = "Emisor RFC:",
                Documentation = "RFC del Emisor",
                FieldName = "EmisorRFC",
                FieldType = "CLAVE",
                isMandatory = true,
                SectionType = 'E',
                TabIndex = 20,
                Width = 112
            };

            lstField.Add(lField);

            // EmisorRazonSocial is the first field not marked mandatory, and from here on each
            // field also gives an explicit Length.
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 105,
                Description = "Emisor RazonSocial:",
                Documentation = "Razon social del emisor.",
                FieldName = "EmisorRazonSocial",
                FieldType = "TEXTO",
                isMandatory = false,
                Length = 200,
                SectionType = 'E',
                TabIndex = 25,
                Width = 112
            };

            lstField.Add(lField);

            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 125,
                Description = "Recepto RFC",
                Documentation = "RFC del Receptor.",
                FieldName = "ReceptorRFC",
                FieldType = "CLAVE",
                isMandatory = false,
                Length = 50,
                SectionType = 'E',
                TabIndex = 30,
                Width = 112
            };

            lstField.Add(lField);

            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 145,
                Description = "Recepto RazonSocial",
                Documentation = "Razon social del Receptor.",
                FieldName = "ReceptorRazonSocial",
                FieldType = "TEXTO",
                isMandatory = false,
                Length = 200,
                SectionType = 'E',
                TabIndex = 35,
                Width = 112
            };

            lstField.Add(lField);
            
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 165,
                Description = "Serie",
                Documentation = "Serie de la factura.",
                FieldName = "Serie",
                FieldType = "CLAVE",
                isMandatory = false,
                Length = 50,
                SectionType = 'E',
                TabIndex = 40,
                Width = 112
            }; 

            lstField.Add(lField);

            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 185,
                Description = "Folio",
                Documentation = "Folio de la factura.",
                FieldName = "Folio",
                FieldType = "CLAVE",
                isMandatory = false,
                Length = 50,
                SectionType = 'E',
                TabIndex = 45,
                Width = 112
            };

            lstField.Add(lField);

            // Subtotal, IVA and Total are typed NUMERO with Length 50, while Save assigns them
            // from the entity without any conversion of its own.
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 205,
                Description = "Subtotal",
                Documentation = "Subtotal de la factura.",
                FieldName = "Subtotal",
                FieldType = "NUMERO",
                isMandatory = false,
                Letter = "B",
                Length = 50,
                SectionType = 'E',
                TabIndex = 50,
                Width = 112
            };

            lstField.Add(lField);

            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 225,
                Description = "IVA",
                Documentation = "IVA de la factura.",
                FieldName = "IVA",
                FieldType = "NUMERO",
                isMandatory = false,
                Letter = "C",
                Length = 50,
                SectionType = 'E',
                TabIndex = 55,
                Width = 112
            };

            lstField.Add(lField);

            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 245,
                Description = "Total",
                Documentation = "Total de la factura.",
                FieldName = "Total",
                FieldType = "NUMERO",
                isMandatory = false,
                Letter = "D",
                Length = 50,
                SectionType = 'E',
                TabIndex = 60,
                Width = 112
            };

            lstField.Add(lField);

            // Length 4000 is the largest of all the fields, for the invoice XML; tables that
            // already exist are changed separately through AlterTableFieldCFDXML.
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 265,
                Description = "CFDXML",
                Documentation = "XML de la factura",
                FieldName = "CFDXML",
                FieldType = "TEXTO",
                isMandatory = false,
                Letter = "",
                Length = 4000,
                SectionType = 'E',
                TabIndex = 65,
                Width = 112
            };

            lstField.Add(lField);

            // The field is named "PDF" even though its description says PDFFileName; Save fills
            // the PDF column and uploads the attachment under that same name, so renaming it
            // affects both.
            lField = new CLS_Template_Fields
            {
                BaseField = 0,
                Coord_X = 5,
                Coord_Y = 285,
                Description = "PDFFileName",
                Documentation = "PDF de la factura",
                FieldName = "PDF",
                FieldType = "TEXTO",
                isMandatory = false,
                Letter = "",
                Length = 255,
                SectionType = 'E',
                TabIndex = 70,
                Width = 112
            };

            lstField.Add(lField);



            // Returns a new collection on each call, so callers can change it without affecting
            // later calls.
            return lstField;
        }

        /// <summary>
        /// Function: GetBookStructure
        /// Descrp: Recupera información necesaria para crear la informacion del libro de facturación.
        /// </summary>
        /// <returns>Estructura del Libro de Facturacion</returns>
        public CLS_BookStructure GetBookStructure(string SateliteName)
        {
            // The book takes BookName as both its name and its header table name, which is the
            // name Save later passes to GetBook.
            CLS_BookInfo lbi = new CLS_BookInfo();
            lbi.Description = "Facturas";
            lbi.HeaderTableName = BookName;
            lbi.Name = BookName;

            CLS_Template lt = new CLS_Template();
            lt.Description = BookName;
            // The template's fields come from GetFieldConfigurationList, so the stored book gets
            // exactly the columns Save writes.
            lt.Fields = GetFieldConfigurationList();

            string Description = "Book para almacenar las facturas de kiosko";

            // SateliteName is not checked here and goes straight into the structure along with the
            // description, book info and template.
            return new CLS_BookStructure(SateliteName, lbi, Description, lt);
        }

        /// <summary>
        /// Procedimiento: AlterTableFieldCFDXML
        /// Descrp: Recupera la tabla del libro de facturación y la modifica para aceptar el 
        ///         el campo CFDXML de 4000 caracteres
        /// </summary>
        public void AlterTableFieldCFDXML()
        {
            // Only passes the call to the DAL; no book or template object is involved.
            m_FacturaDAL.AlterTableFieldCFDXML();
        }

        /// <summary>
        /// Función: VerifyKioskoOrderSendedTemplate
        /// Descrip: Verifica que el template de email de Factura Enviada se encuentra almacenado en la bd. y en
        ///          caso de faltar lo agrega.
        /// </summary>
        /// <returns>Resultado de la verificación del template</returns>
        public bool VerifyKioskoOrderSendedTemplate()
        {
            CLS_EmailTemplate lET = new CLS_EmailTemplate() { ConnectionString = ConnectionString };
            // Looked up by name with the shared connection string; a null result means no template
            // with that name is stored.
            CLS_EmailTemplateInfo lETInfo = lET.GetEmailTemplate(KioskoFacturaSended);

            // Creates the template only when it is missing, so a stored template is never
            // overwritten and any edits to it are kept.
            if (lETInfo == null)
            {
                lETInfo = new CLS_EmailTemplateInfo()
                {
                    Name = KioskoFacturaSended,
                    DisplayName = KioskoFacturaSended,
                    EmailSender = "monitor@correo.example",
                    Subject = "Facturación en Línea",
                    Body = "<img src=\"http://www.logos.example/Kiosko/Images/LogoKioskos.png\"" +
                                "style=\"height: 56px; width: 231px\" />" +
                                "<center><br><font color=\"#0080f0\" face=\"verdana\" width=\"800\">" +
                                "<b>EL ARCHIVO ANEXO ES UNCOMPROBANTE FISCAL DIGITAL.</b>" +
                                "<br /></font><p> " +
                                "<font color=\"#0080f0\" face=\"verdana\" size=\"2\" width=\"800\">" +
                                "Anexo a este mensaje le estamos enviando un comprobante fiscal digital.<br />" +
                                "<br />Si desea consultar la validez del folio de éste comprobante fiscal digital podráingresar a la página del SAT en la dirección:" +
                                "<a href=\"https://tramitesdigitales.sat.gob.mx/Sicofi.ValidacionCFD/\">https://tramitesdigitales.sat.gob.mx/Sicofi.ValidacionCFD/</a>" +
                                "<br /><br />Si desea validar la estructura del archivo xml, puede validarlo en este link:" +
                                "<a href=\"http://www.sat.gob.mx/sitio_internet/e_sat/comprobantes_fiscales/15_15565.html\">http://www.sat.gob.mx/sitio_internet/e_sat/comprobantes_fiscales/15_15565.html</a>" +
                                "<br /><br />Para visualizar e imprimir su comprobante fiscal digital, " +
                                "es necesario que abrala representación gráfica del documento que se encuentra en formato PDF " +
                                "y quetambién viene anexo a éste correo.</font>" +
                                "<font color=\"#0080f0\" face=\"verdana\" size=\"2\" width=\"800\">" +
                                "<hr noshade width=\"800\" /></font><p> " +
                                "<table style=\"height: 110px; width: 508px\"> " +
                                "<tr><td><img src=\"http://www.firma.example/Images/fgg.jpg\"" +
                                "style=\"height: 77px; width: 404px\" /></td></tr></table>" +
                                "<center>Gracias por usar nuestros servicios.<h6>Terminos y Condiciones de uso: <a href=\"http://www.terminos.example\">www.terminos.example</a>" +
                                "<br>Derechos Reservados</a><br>EmpresaEjemplo©</h6></center>"
                };
                // Saves the default sender, subject and HTML body given above under the
                // KioskoFacturaSended name.
                lET.Save(lETInfo);
            }

            // Returns true whether the template was found or just created; a failed lookup or save
            // shows up as an exception instead of false.
            return true;
        }

        /// <summary>
        /// Procedimiento: GetAllInvoices(int Id)
        /// Descrp: Recupera información necesaria de todas las facturas.
        /// </summary>
        /// <param name="Id">Id del usuario.</param>
        /// <returns>Tabla con las facturas</returns>
        public DataTable GetAllInvoices(int Id)
        {
            // Passes the id to the DAL unchanged; the summary above calls it a user id, and this
            // layer does nothing to filter it.
            return m_FacturaDAL.GetAllInvoices(Id);
        }

        public DataTable GetComprobantesByUsuarioKiosko(int UserId)
        {
            // Same pass-through pattern as GetAllInvoices, with the user id handed to the DAL as
            // is.
            return m_FacturaDAL.GetComprobantesByUsuarioKiosko(UserId);
        }
        #endregion
    }
}
