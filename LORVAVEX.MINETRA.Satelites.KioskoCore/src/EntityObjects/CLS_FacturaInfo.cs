/*
 * Holds one kiosk invoice header in memory, with a nested table of the column names used to read
 * it. CLS_FacturaDAL fills an instance from a data row, parsing numeric columns and trimming text.
 * Properties are plain get/set with no validation, so numbers default to 0 and strings to null
 * until set.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects
{
    public class CLS_FacturaInfo
    {
        public CLS_FacturaInfo()
        {

        }

        /// <summary>
        /// Column names as they appear in the header table and the queries. The keys differ from
        /// some property names: Id reads "Num_doc", RowId reads "Cve_enc" and PDFFileName reads
        /// "PDF".
        /// </summary>
        public class FieldName
        {
            public const string Id = "Num_doc";
            public const string RowId = "Cve_enc";
            public const string CveComercio = "CveComercio";
            public const string NoControl = "NoControl";
            public const string IdContacto = "IdContacto";
            public const string EmisorRFC = "EmisorRFC";
            public const string EmisorRazonSocial = "EmisorRazonSocial";
            public const string ReceptorRFC = "ReceptorRFC";
            public const string ReceptorRazonSocial = "ReceptorRazonSocial";
            public const string Serie = "Serie";
            public const string Folio = "Folio";
            public const string Subtotal = "Subtotal";
            public const string IVA = "IVA";
            public const string Total = "Total";
            public const string CFDXML = "CFDXML";
            public const string PDF = "PDF";
        }

        #region Atributos y propiedades
        
        private int m_Id;

        /// <summary>
        /// Invoice document number. CLS_FacturaDAL returns it from GetInvoiceId and uses it to load
        /// a single invoice.
        /// </summary>
        public int Id
        {
            get { return m_Id; }
            set { m_Id = value; }
        }
        private int m_RowId;

        public int RowId
        {
            get { return m_RowId; }
            set { m_RowId = value; }
        }
        private string m_CveComercio;

        public string CveComercio
        {
            get { return m_CveComercio; }
            set { m_CveComercio = value; }
        }
        private string m_NoControl;

        public string NoControl
        {
            get { return m_NoControl; }
            set { m_NoControl = value; }
        }
        private int m_IdContacto;

        /// <summary>
        /// Contact that owns the invoice. GetAllInvoices filters on this column, and the union
        /// query returns 0 for it.
        /// </summary>
        public int IdContacto
        {
            get { return m_IdContacto; }
            set { m_IdContacto = value; }
        }
        private string m_EmisorRFC;

        public string EmisorRFC
        {
            get { return m_EmisorRFC; }
            set { m_EmisorRFC = value; }
        }
        private string m_EmisorRazonSocial;

        public string EmisorRazonSocial
        {
            get { return m_EmisorRazonSocial; }
            set { m_EmisorRazonSocial = value; }
        }
        private string m_ReceptorRFC;

        public string ReceptorRFC
        {
            get { return m_ReceptorRFC; }
            set { m_ReceptorRFC = value; }
        }
        private string m_ReceptorRazonSocial;

        public string ReceptorRazonSocial
        {
            get { return m_ReceptorRazonSocial; }
            set { m_ReceptorRazonSocial = value; }
        }
        private string m_Serie;

        public string Serie
        {
            get { return m_Serie; }
            set { m_Serie = value; }
        }
        private string m_Folio;

        public string Folio
        {
            get { return m_Folio; }
            set { m_Folio = value; }
        }
        private decimal m_Subtotal;

        public decimal Subtotal
        {
            get { return m_Subtotal; }
            set { m_Subtotal = value; }
        }
        private decimal m_IVA;

        public decimal IVA
        {
            get { return m_IVA; }
            set { m_IVA = value; }
        }
        /// <summary>
        /// Subtotal, IVA and Total are parsed as decimal only when the column is not DBNull, so a
        /// missing amount reads as 0.
        /// </summary>
        private decimal m_Total;

        public decimal Total
        {
            get { return m_Total; }
            set { m_Total = value; }
        }
        private string m_CFDXML;

        /// <summary>
        /// Full XML text of the invoice. The column is changed from nvarchar to text during setup.
        /// </summary>
        public string CFDXML
        {
            get { return m_CFDXML; }
            set { m_CFDXML = value; }
        }
        private string m_PDFFileName;

        /// <summary>
        /// File name read from the PDF column. It is empty for rows returned by the union query.
        /// </summary>
        public string PDFFileName
        {
            get { return m_PDFFileName; }
            set { m_PDFFileName = value; }
        }
        #endregion
    }
}
