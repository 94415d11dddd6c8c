/*
 * Two tests check the document digitizer against a database where the KioskoNet module is
 * installed. Rows are written straight into its books through KioskoTests.NewDocument, or through
 * the data layer, and are then read back through the business and data classes. Every key that
 * could clash with earlier runs is built with KioskoModule.Unique, so the results stay the same on
 * a shared database. Sign-in runs before each test, and the fixture installs the module before
 * either test.
 */
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
using LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.Digitalizador;
using LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador;
using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;
using Xunit;

namespace LORVAVEX.Tests.KioskoCore
{
    /// <summary>
    /// The document digitizer installed with the KioskoNet module.
    /// </summary>
    [Collection("Kiosko")]
    public class DigitalizadorTests : IClassFixture<KioskoModule>
    {
        /// <summary>
        /// Taking the fixture makes xUnit build KioskoModule, which installs the module, before
        /// this class's tests run. The constructor runs again for each test, so every test starts
        /// from a fresh configuration and signed-in user.
        /// </summary>
        public DigitalizadorTests(KioskoModule module)
        {
            Settings.SignIn();
        }

        /// <summary>
        /// Read from GLOBAL.CONFIG on each access, so it follows the configuration loaded by the
        /// latest SignIn.
        /// </summary>
        private static string Cs => KioskoModule.Cs;

        /// <summary>
        /// The digitizer's configuration and its document types per parent document are read back;
        /// a search by one field finds only the types that match it.
        /// </summary>
        [Fact]
        public void ConfigurationAndDocumentTypesAreReadBack()
        {
            // The parent key is "P" plus eight random hex characters, unique to this run.
            string padre = KioskoModule.Unique("P");
            KioskoTests.NewDocument("Digital_Config", "DirectorioEntra", "/srv/escaneos", "FileExtension", ".pdf");
            KioskoTests.NewDocument("Digital_DoctosTipos", "ClavePadre", padre, "ClaveDocto", "OC", "Descripcion", "Orden de compra", "ClaveEquivalenc", "E1");
            // Same document key under a different parent. FindBy by ClavePadre must leave it out,
            // while the StartsWith count below takes it in.
            KioskoTests.NewDocument("Digital_DoctosTipos", "ClavePadre", padre + "X", "ClaveDocto", "OC", "Descripcion", "Otra", "ClaveEquivalenc", "E2");
            CLS_DigitalDoctosTiposBAL tipos = new CLS_DigitalDoctosTiposBAL { ConnectionString = Cs };

            CLS_DigitalConfigInfo config = new CLS_DigitalConfigBAL().GetEntityObject();
            // Searches by the parent key alone. It is expected to match exactly, not by prefix, so
            // only the first type comes back.
            List<CLS_DigitalDoctosTiposInfo> found = tipos.FindBy(new CLS_DigitalDoctosTiposInfo { ClavePadre = padre });

            Assert.Equal("/srv/escaneos", config.DirectorioEntrada);
            Assert.Equal(".pdf", config.FileExtension);
            Assert.Equal("Orden de compra", found.Single().Descripcion);
            // The book field ClaveEquivalenc is expected to come back in the entity's
            // CveEquivalencia_ERP property.
            Assert.Equal("E1", tipos.GetEntityObject(found[0].Id).CveEquivalencia_ERP);
            // Both parents begin with padre (padre and padre + "X"), so exactly two rows of the
            // full types table match.
            Assert.Equal(2, tipos.GetDocumentTiposTable().Rows.Cast<DataRow>().Count(r => r["ClavePadre"].ToString().StartsWith(padre)));
        }

        /// <summary>
        /// A scanned document is stored with its file, listed for its owner and control number (as a
        /// number) with its type's description, gets a note, a comment and an attachment, and once
        /// deleted is no longer found.
        /// </summary>
        [Fact]
        public void ScannedDocumentsAreStoredListedAnnotatedAndDeleted()
        {
            string owner = KioskoModule.Unique("PROV");
            string file = Path.Combine(Path.GetTempPath(), owner + ".pdf");
            // The content includes zero and 255 bytes, so comparing it with the stored copy checks
            // that binary data comes back unchanged.
            File.WriteAllBytes(file, new byte[] { 37, 80, 68, 70, 0, 1, 2, 255 });
            // A type whose document key is the unique owner, so its description is the only one
            // the listing below can join to.
            KioskoTests.NewDocument("Digital_DoctosTipos", "ClavePadre", "FactRecibidas", "ClaveDocto", owner, "Descripcion", "Remisión escaneada");
            CLS_DigitalDocumentsDAL dal = new CLS_DigitalDocumentsDAL { ConnectionString = Cs };
            CLS_DigitalDocumentsInfo doc = new CLS_DigitalDocumentsInfo { ClavePropietario = owner, NoControl = "A-0012", ClavePadre = "FactRecibidas", ClaveDocto = owner, FileFullName = file };

            // The returned id is used for the note, the comment and the attachment.
            int id = dal.Insert(doc);

            Assert.Equal(File.ReadAllBytes(file), dal.GetDocumentFileFromDb(doc));
            // The control number is stored as "A-0012" but looked up with "12". The test expects
            // the list to compare it by its number.
            DataRow listed = dal.GetDigitalDocumentsList(owner, "12", "FactRecibidas").Rows.Cast<DataRow>().Single();
            Assert.Equal("Remisión escaneada", listed["Descripcion"].ToString());
            // No note exists yet, so the flag must still be false.
            Assert.False((bool)listed["HasObservaciones"]);
            Assert.Single(dal.GetDigitalDocumentListByTypeDoc(owner).Rows);

            CLS_DigitalNotesBAL notes = new CLS_DigitalNotesBAL();
            // The note is linked through the Id alone. Its table is then read through the original
            // doc object.
            notes.AddNote(new CLS_DigitalDocumentsInfo { Id = id, Observaciones = "Revisado por compras" });
            Assert.Equal("Revisado por compras", notes.GetDocumentNotesTable(doc).Rows.Cast<DataRow>().Single()["Observaciones"].ToString());
            // After one note, the flag in the listing turns true.
            Assert.True((bool)dal.GetDigitalDocumentsList(owner, "12", "FactRecibidas").Rows[0]["HasObservaciones"]);
            doc.Observaciones = "Falta firma";
            // A comment is stored on the document itself, separate from the notes, and read back
            // through GetEntityObject.
            dal.AddComment(doc);
            Assert.Equal("Falta firma", dal.GetEntityObject(id).Observaciones);
            Assert.Equal(id, CLS_DigitalDocumentsDAL.AttachFile(doc));
            // The attachment is filed under "@Digitalizacion" with the document id and must hold
            // the same bytes as the file.
            Assert.Equal(File.ReadAllBytes(file), new CLS_FileAttach { ConnectionString = Cs }.GetFileAttach("@Digitalizacion", id, true).FileData);

            Assert.Single(dal.FindBy(new CLS_DigitalDocumentsInfo { ClavePropietario = owner }));
            Assert.Equal(1, dal.Delete(doc));
            // Once the document is deleted, FindBy is expected to return null, not an empty list.
            Assert.Null(dal.FindBy(new CLS_DigitalDocumentsInfo { ClavePropietario = owner }));
        }
    }
}
