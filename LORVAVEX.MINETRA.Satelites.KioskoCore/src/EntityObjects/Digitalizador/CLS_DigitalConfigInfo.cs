/*
 * Holds an id, an input directory and a file extension; FieldName gives the matching column name
 * for each property.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador
{
    public class CLS_DigitalConfigInfo
    {
        public int Id { get; set; }

        public string DirectorioEntrada { get; set; }

        public string FileExtension { get; set; }

        public class FieldName
        {
            public const string Id = "NUM_DOC";
            public const string DirectorioEntrada = "DirectorioEntra";
            public const string FileExtension = "FileExtension";
        }
    }
}
