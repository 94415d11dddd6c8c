/*
 * Holds one digital document type record: an Id and four text fields that start as empty strings
 * rather than null. The nested FieldName constants give the external field names for the
 * properties.
 */
using System;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador
{
    public class CLS_DigitalDoctosTiposInfo
    {
        #region Propiedades Generales
            public Int32 Id { get; set; }
            public String ClavePadre { get; set; } = "";
            public String ClaveDocto { get; set; } = "";
            public String Descripcion { get; set; } = "";
            public String CveEquivalencia_ERP { get; set; } = "";
        #endregion

        #region Field Names
        public class FieldName
        {
            /// <summary>
            /// Two names differ from their property names: Id maps to NUM_DOC and
            /// CveEquivalencia_ERP maps to ClaveEquivalenc. Use these constants, not the property
            /// names, when naming the fields.
            /// </summary>
            public const String Id                   = "NUM_DOC";
            public const String ClavePadre           = "ClavePadre";
            public const String ClaveDocto           = "ClaveDocto";
            public const String Descripcion          = "Descripcion";
            public const String CveEquivalencia_ERP  = "ClaveEquivalenc";
        }
        #endregion
    }
}
