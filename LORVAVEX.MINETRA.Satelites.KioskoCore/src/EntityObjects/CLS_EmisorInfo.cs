/*
 * Holds an issuer record as plain get/set properties over private fields. The attributes make a
 * property grid show the fields as read-only under a "Datos" category with Spanish labels. The
 * nested FieldName class gives a column name for each property.
 */
using System.ComponentModel;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects
{
    public class CLS_EmisorInfo
    {
        #region Required
        private int _id;
        private string _Code;
        private string _Name;
        private string _Description;
        private int _DalvatixProjectId;
        private string _TempDirectory;
        private string _Serie;
        #endregion

        public int Id { get { return _id; } set { _id = value; } }
        
        /// <summary>
        /// ReadOnly(true) only affects editing in a designer or property grid; code can still set
        /// the value through the setter. Code is labelled RFC in the UI.
        /// </summary>
        [ReadOnly(true)]
        [Category("Datos")]
        [Description("RFC")]
        [DisplayName("RFC")]
        [Bindable(true)]
        [Browsable(true)]
        [DesignOnly(false)]
        public string Code { get { return _Code; } set { _Code = value; } }
        
        [ReadOnly(true)]
        [Category("Datos")]
        [Description("Nombre")]
        [DisplayName("Nombre")]
        [Bindable(true)]
        [Browsable(true)]
        [DesignOnly(false)]
        public string Name { get { return _Name; } set { _Name = value; } }
        
        [ReadOnly(true)]
        [Category("Datos")]
        [Description("Descripcion")]
        [DisplayName("Descripcion")]
        [Bindable(true)]
        [Browsable(true)]
        [DesignOnly(false)]
        public string Description { get { return _Description; } set { _Description = value; } }
        
        [ReadOnly(true)]
        [Category("Datos")]
        [Description("Proyecto Dalvatix")]
        [DisplayName("Proyecto Dalvatix")]
        [Bindable(true)]
        [Browsable(true)]
        [DesignOnly(false)]
        public int DalvatixProjectId { get { return _DalvatixProjectId; } set { _DalvatixProjectId = value; } }
        
        [ReadOnly(true)]
        [Category("Datos")]
        [Description("Directorio Temporal")]
        [DisplayName("Directorio Temporal")]
        [Bindable(true)]
        [Browsable(true)]
        [DesignOnly(false)]
        public string TempDirectory { get { return _TempDirectory; } set { _TempDirectory = value; } }
        /// <summary>
        /// Serie has no attributes, so a property grid shows it with default settings: editable and
        /// outside the Datos category.
        /// </summary>
        public string Serie { get => _Serie; set => _Serie = value; }

        public class FieldName
        {
            /// <summary>
            /// Id maps to NUM_DOC rather than to its property name; every other constant equals its
            /// property name.
            /// </summary>
            public const string Id = "NUM_DOC";
            public const string Code = "Code";
            public const string Name = "Name";
            public const string Description = "Description";
            public const string DalvatixProjectId = "DalvatixProjectId";
            public const string TempDirectory = "TempDirectory";
            public const string Serie = "Serie";
        }
    }
}
