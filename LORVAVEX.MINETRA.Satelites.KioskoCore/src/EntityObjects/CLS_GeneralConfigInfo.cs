/*
 * Carries the kiosk's general settings as plain get/set properties with no validation, so an
 * instance that has not been set holds null, false and zero. Unlike the other entity classes it
 * has no Id, and each constant in the nested DatabseFieldNames class equals its property name.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects
{
    public class CLS_GeneralConfigInfo
    {
        #region Required
        private string _TicketMask;
        private bool _RemoveTicketLeftZeros;
        /// <summary>
        /// Each Start/Length pair is stored separately; nothing here checks that a length is
        /// positive or that start plus length fits any given string.
        /// </summary>
        private int _ComercioCharacterStart;
        private int _ComercioCharacterLength;
        private int _TicketCharacterStart;
        private int _TicketCharacterLength;
        private int _TotalCharacterStart;
        private int _TotalCharacterLength;
        private bool _ShowInvoiceAfterGeneration;
        #endregion


        public string TicketMask { get { return _TicketMask; } set { _TicketMask = value; } }

        public bool RemoveTicketLeftZeros { get { return _RemoveTicketLeftZeros; } set { _RemoveTicketLeftZeros = value; } }

        public int ComercioCharacterStart { get { return _ComercioCharacterStart; } set { _ComercioCharacterStart = value; } }

        public int ComercioCharacterLength { get { return _ComercioCharacterLength; } set { _ComercioCharacterLength = value; } }

        public int TicketCharacterStart { get { return _TicketCharacterStart; } set { _TicketCharacterStart = value; } }

        public int TicketCharacterLength { get { return _TicketCharacterLength; } set { _TicketCharacterLength = value; } }

        public int TotalCharacterStart { get { return _TotalCharacterStart; } set { _TotalCharacterStart = value; } }

        public int TotalCharacterLength { get { return _TotalCharacterLength; } set { _TotalCharacterLength = value; } }

        public bool ShowInvoiceAfterGeneration { get { return _ShowInvoiceAfterGeneration; }set { _ShowInvoiceAfterGeneration = value; } }
        
        /// <summary>
        /// These constants are field names written out as literals, so renaming a property does not
        /// change them; the property and its constant must be changed together.
        /// </summary>
        public class DatabseFieldNames
        {
            public const string TicketMask = "TicketMask";
            public const string RemoveTicketLeftZeros = "RemoveTicketLeftZeros";
            public const string ComercioCharacterStart = "ComercioCharacterStart";
            public const string ComercioCharacterLength = "ComercioCharacterLength";
            public const string TicketCharacterStart = "TicketCharacterStart";
            public const string TicketCharacterLength = "TicketCharacterLength";
            public const string TotalCharacterStart = "TotalCharacterStart";
            public const string TotalCharacterLength = "TotalCharacterLength";
            public const string ShowInvoiceAfterGeneration = "ShowInvoiceAfterGeneration";
        }
    }
}
