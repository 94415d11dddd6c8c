/*
 * Holds one digitized document record: owner, control, order, remission and parent keys as
 * strings, plus a file name, its size and raw bytes, observations and a checked flag. Every
 * property is a plain get/set over its backing field, with no validation or conversion. The nested
 * FieldName class holds a name string for each property except EquivalenciaErp, so callers can
 * refer to those names through constants.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador
{
   public  class CLS_DigitalDocumentsInfo
    {
        /// <summary>
        /// Id's constant is "NUM_DOC", the only one that differs from its property's name.
        /// </summary>
        public class FieldName
        {
            public const string Id = "NUM_DOC";
            public const string ClavePropietario = "ClavePropietario";
            public const string NoControl = "NoControl";
            public const string NoOrden = "NoOrden";
            public const string NoRemision = "NoRemision";
            public const string ClavePadre = "ClavePadre";
            public const string ClaveDocto = "ClaveDocto";
            public const string FileFullName = "FileFullName";
            public const string FileSize = "FileSize";
            public const string FileData = "FileData";
            public const string Observaciones = "Observaciones";
            public const string IsChecked = "IsChecked";

        }

        private int mId;
        /// <summary>
        /// These string fields start as "", so a new instance returns empty strings rather than
        /// null. mEquivalenciaErp and mObservaciones have no initializer and start null.
        /// </summary>
        private string mClavePropietario = "";
        private string mNoControl = "";
        private string mNoOrden = "";
        private string mNoRemision = "";
        private string mClavePadre = "";
        private string mClaveDocto = "";
        private string mEquivalenciaErp;
        private string mFileFullName = "";
        /// <summary>
        /// Starts at 0 and is only ever changed by the FileSize setter.
        /// </summary>
        private int mFileSize;
        /// <summary>
        /// FileData holds a document's contents; FileSize is stored separately and nothing ties
        /// the two together.
        /// </summary>
        private byte[] mFileData;
        private string mObservaciones;
        private bool mIsChecked;
        


        /// <summary>
        /// A new instance has Id 0 until it is set.
        /// </summary>
        public int Id 
        {
            get { return mId; } 
            set { mId = value; } 
        }

        public string ClavePropietario 
        {
            get { return mClavePropietario; } 
            set { mClavePropietario = value; } 
        }

        public string NoControl 
        {
            get { return mNoControl; } 
            set { mNoControl = value; } 
        }
       
        public string NoOrden 
        {
            get { return mNoOrden; } 
            set { mNoOrden = value; } 
        }

        public string NoRemision 
        {
            get { return mNoRemision; } 
            set { mNoRemision = value; } 
        }

        public string ClavePadre
        {
            get { return mClavePadre; } 
            set { mClavePadre = value; } 
        }

        public string ClaveDocto
        {
            get { return mClaveDocto; } 
            set { mClaveDocto = value; } 
        }

        public string EquivalenciaErp 
        {
            get { return mEquivalenciaErp; } 
            set { mEquivalenciaErp = value; } 
        }

        public string FileFullName 
        {
            get { return mFileFullName; } 
            set { mFileFullName = value; } 
        }

        public int FileSize 
        {
            get { return mFileSize; } 
            set { mFileSize = value; } 
        }

        /// <summary>
        /// The getter returns the stored array itself, so writing into the returned array changes
        /// this record's contents, and the setter keeps the caller's array the same way.
        /// </summary>
        public byte[] FileData 
        {
            get{ return mFileData; } 
            set { mFileData = value; } 
        }

        public string Observaciones 
        {
            get { return mObservaciones; } 
            set { mObservaciones = value; } 
        }
        
        /// <summary>
        /// False on a new instance; only the setter changes it.
        /// </summary>
        public bool IsChecked
        {
            get { return mIsChecked; } 
            set { mIsChecked = value; } 
        }        






    }
}
