/*
 * Holds a payment method's Id, Clave and Descripcion. In FieldName, Id maps to the NUM_DOC column,
 * while the other constants equal their property names.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects
{
    public class CLS_MetodoPagoInfo
    {
        #region Required
        private int _id;
        private string _Clave;
        private string _Descripcion;
        #endregion

        public int Id { get { return _id; } set { _id = value; } }
        public string Clave { get { return _Clave; } set { _Clave = value; } }
        public string Descripcion { get { return _Descripcion; } set { _Descripcion = value; } }

        public class FieldName
        {
            public const string Id = "NUM_DOC";
            public const string Clave = "Clave";
            public const string Descripcion = "Descripcion";
        }
    }
}
