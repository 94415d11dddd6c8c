/*
 * Reads and writes records of the "Digital_Documentos" book, a document register keyed by NUM_DOC.
 * Every method first resolves the physical table name through CLS_MAESTRA.GetHeaderTableName, then
 * either builds SQL text and runs it through SqlHelper, or hands CLS_FieldValues lists to the
 * eBOOK Functions helpers. Rows are mapped into CLS_DigitalDocumentsInfo by
 * GetEntityObject(DataRow). Insert creates the header row and then calls InsertDocumentFileToDb,
 * which needs the new Id to store the file bytes in FileData. Deletion negates NUM_DOC, and the
 * search and list queries filter on num_doc > 0 to hide those rows.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer.Digitalizador
{
    using System;
    using System.Collections.Generic;
	using System.Text;
    using System.Data;
    using System.Data.SqlClient;

    using LORVAVEX.MINETRA.CoreFoundation;
    using LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer;

	using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects;
	using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer;
	using LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer;

    using LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects.Digitalizador;
	using LORVAVEX.PROCNASA;
	using LORVAVEX.PROCNASA.DataAccess;
	using System.IO;


	public class CLS_DigitalDocumentsDAL
    {
		/// <summary>
		/// Logical book name; the physical table is never named here and is looked up from this
		/// value on every call.
		/// </summary>
		public const string BookName = "Digital_Documentos";

		private string _bdConnectionString;
		/// <summary>
		/// Used by every CLS_MAESTRA table-name lookup and by the SqlHelper calls that take a
		/// connection string, so set it before calling any instance method.
		/// </summary>
		public string ConnectionString
		{
			get { return _bdConnectionString; }
			set { _bdConnectionString = value; }
		}

		/// <summary>
		/// Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. a'b
		/// becomes a''b; null or empty input yields an empty string.
		/// </summary>
		private static string SqlText(string Value)
		{
			return string.IsNullOrEmpty(Value) ? string.Empty : Value.Replace("'", "''");
		}

		/// <summary>
		/// Loads one document by NUM_DOC and returns null when no row matches. It throws when the
		/// header table name cannot be resolved, and any failure is rethrown as a new exception
		/// holding only the prefixed message.
		/// </summary>
		public CLS_DigitalDocumentsInfo GetEntityObject(int Id)
		{
			try
			{
				string TableName = string.Empty;
				string Query = string.Empty;
				DataTable DocumentosDT = new DataTable();
				string ErrorMsg = string.Empty;

				#region Get Table Name
				TableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
				if (!string.IsNullOrEmpty(TableName))
				{
				#endregion
					#region Create Query
					// There is no num_doc > 0 filter, but a deleted record still isn't found by
					// its old Id: deleting Id 15 turns NUM_DOC into -15, so NUM_DOC = 15 returns
					// no row and the method returns null.
					Query = string.Format(@" SELECT A.[CVE_ENC]
							,A.[CVE_BLOQ]
							,A.[NUM_DOC]
							,A.[FHA_ALTA]
							,A.[FHA_CAMBIO]
							,A.[USUARIO]
							,A.[ULTIMOUSR]
							,A.[ACTUALIZADO]
							,A.[NUMDOCPADRE]
							,A.[BLQPADRE]
							,A.[CONT_ENC]
							,A.[ClavePropietario]
							,A.[NoControl]
							,A.[NoOrden]
							,A.[NoRemision]
							,A.[ClaveDocto]
							,A.[FileFullName]
							,A.[ClavePadre]
							,A.[Observaciones]
						from {0} A where A.[NUM_DOC] = {1}"
						, TableName
						, Id
					 );
					#endregion
					#region Querying for Docs
					DocumentosDT = SqlHelper.ExecuteDatatable(Query, this.ConnectionString);
					if ((DocumentosDT != null) && (DocumentosDT.Rows.Count > 0))
					{
						// Only the first row is mapped; the query matches on NUM_DOC alone.
						return this.GetEntityObject(DocumentosDT.Rows[0]);
					}
					#endregion
				}
				else
					throw new Exception(string.Format("No encontré la tabla de encabezado del book {0}", BookName));
				return null;
			}
			catch (Exception Ex)
			{
				// The "No encontré" exception thrown above is caught here too, so its text arrives
				// prefixed, e.g. "CLS_DigitalDocumentsDAL.GetEntityObject: No encontré la tabla…".
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.GetEntityObject: {0}", Ex.Message));
			}
		}

		/// <summary>
		/// Maps a row from the header table into an entity and returns null for a null row. The row
		/// must carry every column read below; a missing column raises an error that is rewrapped
		/// with this method's prefix. Observaciones is mapped here, but Insert and Update never
		/// write it.
		/// </summary>
		public CLS_DigitalDocumentsInfo GetEntityObject(DataRow Row)
		{
			try
			{
				if (Row != null)
				{
					CLS_DigitalDocumentsInfo Info = new CLS_DigitalDocumentsInfo();

					if (Row["NUM_DOC"] != null)
						Info.Id = Convert.ToInt32(Row["NUM_DOC"]);

					// A NULL column holds DBNull, whose ToString gives an empty string, so NULL
					// text columns come back as "".
					Info.ClavePropietario = Row["ClavePropietario"].ToString();
					Info.NoControl = Row["NoControl"].ToString();
					Info.NoOrden = Row["NoOrden"].ToString();
					Info.NoRemision = Row["NoRemision"].ToString();
					Info.ClavePadre = Row["ClavePadre"].ToString();
					Info.ClaveDocto = Row["ClaveDocto"].ToString();
					Info.FileFullName = Row["FileFullName"].ToString();
					Info.Observaciones = Row["Observaciones"].ToString();
	
					return Info;
				}
				return null;
			}
			catch (Exception Ex)
			{
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.GetEntityObject: {0}", Ex.Message));
			}
		}

		/// <summary>
		/// Query-by-example: each property that differs from a freshly built
		/// CLS_DigitalDocumentsInfo becomes an equality condition. Id is compared as a number; the
		/// other values go through Funciones.sqlEscape inside quotes. Observaciones cannot be
		/// filtered on. Every string property of both the argument and the default instance is
		/// trimmed, so a null one throws. Returns null when nothing matches or when the table name
		/// is empty.
		/// </summary>
		public List<CLS_DigitalDocumentsInfo> FindBy(CLS_DigitalDocumentsInfo Additional)
		{
			try
			{
				if (Additional != null)
				{
					string TableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
					if (!string.IsNullOrEmpty(TableName))
					{
						// A property left at its constructor value means "no filter", so a
						// property cannot be searched for its default value.
						CLS_DigitalDocumentsInfo DefaultInstance = new CLS_DigitalDocumentsInfo();
						StringBuilder WhereClause = new StringBuilder();

						// The trim and upper-case apply only to deciding whether a filter is
						// needed; the condition itself uses the untrimmed value as given.
						if (Additional.Id != DefaultInstance.Id)
						{
							// " and " is added only when the clause already holds a condition, so
							// the first condition has no leading separator.
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = {1}", "NUM_DOC", Additional.Id));
						}
						if (Additional.ClavePropietario.Trim().ToUpper() != DefaultInstance.ClavePropietario.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "ClavePropietario", Funciones.sqlEscape(Additional.ClavePropietario)));
						}
						if (Additional.NoControl.Trim().ToUpper() != DefaultInstance.NoControl.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "NoControl", Funciones.sqlEscape(Additional.NoControl)));
						}
						if (Additional.NoOrden.Trim().ToUpper() != DefaultInstance.NoOrden.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "NoOrden", Funciones.sqlEscape(Additional.NoOrden)));
						}
						if (Additional.NoRemision.Trim().ToUpper() != DefaultInstance.NoRemision.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "NoRemision", Funciones.sqlEscape(Additional.NoRemision)));
						}
						if (Additional.ClavePadre.Trim().ToUpper() != DefaultInstance.ClavePadre.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "ClavePadre", Funciones.sqlEscape(Additional.ClavePadre)));
						}
						if (Additional.ClaveDocto.Trim().ToUpper() != DefaultInstance.ClaveDocto.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "ClaveDocto", Funciones.sqlEscape(Additional.ClaveDocto)));
						}
						if (Additional.FileFullName.Trim().ToUpper() != DefaultInstance.FileFullName.Trim().ToUpper())
						{
							if (!string.IsNullOrEmpty(WhereClause.ToString().Trim())) WhereClause.Append(" and ");
							WhereClause.Append(string.Format("{0} = '{1}'", "FileFullName", Funciones.sqlEscape(Additional.FileFullName)));
						}

						// Whatever filters were set, num_doc > 0 is always appended, which hides
						// negated rows and keeps the WHERE clause non-empty.
						if (!string.IsNullOrEmpty(WhereClause.ToString()))
						{
							WhereClause.Append(" and ");
						}
							// Example: with only NoControl "A1" and ClaveDocto "FAC" set, the
							// clause is NoControl = 'A1' and ClaveDocto = 'FAC' and num_doc > 0;
							// with nothing set it is just num_doc > 0, which returns every live
							// row.
							WhereClause.Append("num_doc > 0");

						string Query = string.Format("Select * From {0} Where {1} Order by {2};"
							, TableName
							, WhereClause.ToString()
							, "NUM_DOC"
						);

						// Rows come back in ascending NUM_DOC order, and the list keeps that
						// order.
						DataTable DataRows = SqlHelper.ExecuteDatatable(Query, this.ConnectionString);
						if ((DataRows != null) && (DataRows.Rows.Count > 0))
						{
							List<CLS_DigitalDocumentsInfo> RecordsRecovered = new List<CLS_DigitalDocumentsInfo>();
							foreach (DataRow Row in DataRows.Rows)
							{
								RecordsRecovered.Add(this.GetEntityObject(Row));
							}
							return RecordsRecovered;
						}
					}
					// The same null covers both "no matching rows" and "table name not found", so
					// callers cannot tell the two apart.
					return null;
				}
				// This throw is caught below and wrapped again, so the message reads
				// "CLS_DigitalDocumentsDAL.FindBy: CLS_DigitalDocumentsDAL.FindBy: No recibí…".
				throw new Exception("CLS_DigitalDocumentsDAL.FindBy: No recibí una referencia del objeto");
			}
			catch (Exception Ex)
			{
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.FindBy: {0}", Ex.Message));
			}
		}

		public int Insert(CLS_DigitalDocumentsInfo DocumentInfo)
		{
			// Insertar el documento en el Book de Documentos Digitales.
			// Después, insertar el documento en el campo FileData del Book de Documentos Digitales.

		    int Id;
		    // Field names and types here match the list in Update; keep the two lists in step when
		    // a column is added.
		    List<CLS_FieldValues> HeaderFields = new List<CLS_FieldValues>();
			try
			{
				if (DocumentInfo != null)
				{
					HeaderFields.Add(new CLS_FieldValues("ClavePropietario", DocumentInfo.ClavePropietario, ModEnums.FieldType.AlfanumericoKey));
					HeaderFields.Add(new CLS_FieldValues("NoControl", DocumentInfo.NoControl, ModEnums.FieldType.Alfanumerico));
					HeaderFields.Add(new CLS_FieldValues("NoOrden", DocumentInfo.NoOrden, ModEnums.FieldType.Alfanumerico));
					HeaderFields.Add(new CLS_FieldValues("NoRemision", DocumentInfo.NoRemision, ModEnums.FieldType.Alfanumerico));
					HeaderFields.Add(new CLS_FieldValues("ClavePadre", DocumentInfo.ClavePadre, ModEnums.FieldType.AlfanumericoKey));
					HeaderFields.Add(new CLS_FieldValues("ClaveDocto", DocumentInfo.ClaveDocto, ModEnums.FieldType.AlfanumericoKey));
					HeaderFields.Add(new CLS_FieldValues("FileFullName", DocumentInfo.FileFullName, ModEnums.FieldType.Alfanumerico));

					// The int returned by InsertinBook is taken as the new NUM_DOC of the header
					// row.
					Id = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(BookName, HeaderFields, null, this.ConnectionString);
                    // The Id must be set before the next call, because InsertDocumentFileToDb
                    // targets the row where num_doc equals DocumentInfo.Id.
                    DocumentInfo.Id = Id;
                    // The return value is ignored: when FileFullName is empty or the file is
                    // missing, FileData stays empty and Insert still returns the new Id.
                    this.InsertDocumentFileToDb(DocumentInfo);

				    return Id;
				}
				else
					throw new Exception("No recibí los parámetros para realizar esta operación.");
			}
			catch (Exception Ex)
			{
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.Insert: {0}", Ex.Message));
			}
		}

		/// <summary>
		/// Rewrites the header fields of an existing record. NUM_DOC is passed both as a
		/// NumericoKey field and as the record Id. FileData is not touched, so a changed file needs
		/// a separate InsertDocumentFileToDb call. Returns whatever UpdateinBook returns.
		/// </summary>
		public int Update(CLS_DigitalDocumentsInfo Additional)
		{
			try
			{
				if (Additional != null)
				{
					List<CLS_FieldValues> HeaderFieldsData = new List<CLS_FieldValues>();

					HeaderFieldsData.Add(new CLS_FieldValues("NUM_DOC", Additional.Id.ToString(), LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.NumericoKey));
					HeaderFieldsData.Add(new CLS_FieldValues("ClavePropietario", Additional.ClavePropietario, ModEnums.FieldType.AlfanumericoKey));
					HeaderFieldsData.Add(new CLS_FieldValues("NoControl", Additional.NoControl, ModEnums.FieldType.Alfanumerico));
					HeaderFieldsData.Add(new CLS_FieldValues("NoOrden", Additional.NoOrden, ModEnums.FieldType.Alfanumerico));
					HeaderFieldsData.Add(new CLS_FieldValues("NoRemision", Additional.NoRemision, ModEnums.FieldType.Alfanumerico));
					HeaderFieldsData.Add(new CLS_FieldValues("ClavePadre", Additional.ClavePadre, ModEnums.FieldType.AlfanumericoKey));
					HeaderFieldsData.Add(new CLS_FieldValues("ClaveDocto", Additional.ClaveDocto, ModEnums.FieldType.AlfanumericoKey));
					HeaderFieldsData.Add(new CLS_FieldValues("FileFullName", Additional.FileFullName, ModEnums.FieldType.Alfanumerico));

					return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(BookName, HeaderFieldsData, null, Additional.Id);
				}
				else
					throw new Exception("No recibí los parámetros para realizar esta operación.");
			}
			catch (Exception Ex)
			{
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.Update: {0}", Ex.Message));
			}
		}

		public int InsertDocumentFileToDb(CLS_DigitalDocumentsInfo DocumentInfo)
		{
			int iRet;

			string Query = string.Empty;
			// The single & evaluates both sides; File.Exists returns false for an empty or null
			// path, so either check failing leads to the 0 branch.
			if ((DocumentInfo.FileFullName != string.Empty) & (File.Exists(DocumentInfo.FileFullName)))
			{
                CLS_MAESTRA Maestra = new CLS_MAESTRA { ConnectionString = this.ConnectionString };
                CLS_BaseDataObject Basedata = new CLS_BaseDataObject { ConnectionString = this.ConnectionString };
                string FileTableName = Maestra.GetHeaderTableName(BookName);
				FileStream fStream = new FileStream(DocumentInfo.FileFullName, FileMode.Open, FileAccess.Read);
				byte[] bFile = new byte[fStream.Length];
				iRet = fStream.Read(bFile, 0, bFile.Length);
				fStream.Close();
				
				// Example: with table T and Id 42 the text is "update T set FileData=@FileData
				// where (num_doc=42)".
				Query = string.Format("update {0} set {1}=@{1} where (num_doc={2})"
									, FileTableName
									, "FileData"
									, DocumentInfo.Id.ToString()
									);
				// Parameter names and values are paired by position, so both arrays must keep the
				// same order and length.
				string[] Params = new string[] { "@FileData" };
				object[] Values = new object[] { bFile };
				iRet = Basedata.ExecuteNonQuery(Query, Params, Values);
				return iRet;
			}
			else
				return 0;
		}

		/// <summary>
		/// Logical delete: NUM_DOC 42 becomes -42, which the search and list queries exclude
		/// through num_doc &gt; 0 and which GetEntityObject(42) no longer finds. A second call with
		/// Id 42 matches no row, so the record is not flipped back. Returns the result of
		/// SqlHelper.ExecuteNonQuery.
		/// </summary>
		public int Delete(CLS_DigitalDocumentsInfo DocumentInfo)
		{
			int Id;
			string Query = string.Empty;
			string DocTable = string.Empty;
			try
			{
				DocTable = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
				Query = string.Format("update {0} set NUM_DOC = NUM_DOC * (-1) where NUM_DOC={1};"
									, DocTable
									, DocumentInfo.Id
								);
				Id = SqlHelper.ExecuteNonQuery(Query, (SqlConnection)null, (SqlTransaction)null);
				return Id;
			}
			catch (Exception EX)
			{
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.Delete: {0}", EX.Message));
			}
		}

		/// <summary>
		/// Replaces Observaciones with the trimmed text after doubling its quotes, rather than
		/// appending to it. Observaciones must not be null, since it is trimmed. Returns the result
		/// of SqlHelper.ExecuteNonQuery.
		/// </summary>
		public int AddComment(CLS_DigitalDocumentsInfo DocumentInfo)
		{
			int Id;
			string Query = string.Empty;
			string DocTable = string.Empty;
			try
			{
				DocTable = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
				Query = string.Format("update {0} set Observaciones = '{2}' where NUM_DOC={1};"
									, DocTable
									, DocumentInfo.Id
									, SqlText(DocumentInfo.Observaciones.Trim())
								);
				Id = SqlHelper.ExecuteNonQuery(Query, (SqlConnection)null, (SqlTransaction)null);
				return Id;
			}
			catch (Exception EX)
			{
				throw new Exception(string.Format("CLS_DigitalDocumentsDAL.AddComment: {0}", EX.Message));
			}
		}

		public static int AttachFile(CLS_DigitalDocumentsInfo DigitalDocumentsInfo)
		{
			CLS_FileAttachInfo XML = new CLS_FileAttachInfo();
			CLS_FileAttach XMLRecord = new CLS_FileAttach();

			try
			{
				string Identifier = "@Digitalizacion";
				int IdSec = DigitalDocumentsInfo.Id;
				string FilePathName = DigitalDocumentsInfo.FileFullName;

				if ((IdSec > 0) && (!string.IsNullOrEmpty(FilePathName.Trim())))
				{
					FileInfo FilePDF = new FileInfo(FilePathName.Trim());
					if (FilePDF.Exists)
					{
						int RecordID = 0;
						List<CLS_FileAttachInfo> RecordsFound = new List<CLS_FileAttachInfo>();

						// The same XML object serves first as the search criteria and then as the
						// record to save, so IdSec and ProgramSec carry over into the saved
						// attachment.
						XML.IdSec = IdSec;
						XML.ProgramSec = Identifier;
						RecordsFound = XMLRecord.SimpleHelpFindBy(XML);
						// Only the first match is used; any further records with the same key are
						// left as they are.
						if ((RecordsFound != null) && (RecordsFound.Count > 0) && (RecordsFound[0].Id > 0))
						{
							RecordID = RecordsFound[0].Id;
						}

						FileStream fStream = new FileStream(FilePDF.FullName, FileMode.OpenOrCreate, FileAccess.Read);
						byte[] bFile = new byte[fStream.Length];
						fStream.Read(bFile, 0, Convert.ToInt32(fStream.Length));
						// 3145728 is 3 × 1024 × 1024, the 3 MB limit in the message; a larger file
						// throws, and the catch below rewraps it with the "Attachfile" prefix.
						if (fStream.Length > 3145728)
						{
							throw new Exception("El archivo no puede ser mayor a 3 MB");
						}
						XML.FileName = FilePDF.Name;
						XML.FileData = bFile;
						// FileInfo.Extension includes the leading dot, so ContentType receives
						// values such as ".pdf".
						XML.ContentType = FilePDF.Extension;
						XML.AttachDate = DateTime.Now;
						fStream.Close();

						int iRet = 0;
						// Deleting first and then saving replaces the attachment, rather than
						// adding a second one for the same document.
						if (RecordID > 0)
						{
							XMLRecord.Delete(RecordID);
							iRet = XMLRecord.Save(XML);
						}
						else
						{
							iRet = XMLRecord.Save(XML);
						}

						// Any non-negative Save result counts as success, including 0.
						if (iRet >= 0)
						{
							return IdSec;
						}
					}
				}
				return 0;
			}
			catch (Exception EX)
			{
				string Error = string.Format("CLS_DigitalDocumentsDAL.Attachfile: {0}", EX.Message);
				throw new Exception(Error);
			}
		}

        /// <summary>
        /// Lists the documents of one owner, control number and parent key as a DataTable. It adds
        /// three columns: IsChecked, the type Descripcion from Digital_DoctosTipos, and a
        /// HasObservaciones flag taken from the Digital_Notes book. The result is returned as-is,
        /// without mapping to entities.
        /// </summary>
        public DataTable GetDigitalDocumentsList(string ClavePropietario, string NoControl, string ClavePadre)
        {
            try
            {
                string Query = string.Empty;
                DataTable Dt = new DataTable();

                #region Get Table Name
                CLS_MAESTRA MDAL = new CLS_MAESTRA { ConnectionString = this.ConnectionString };
                string HeaderTableName = MDAL.GetHeaderTableName(BookName);
                string DoctosTiposTableName = MDAL.GetHeaderTableName("Digital_DoctosTipos");
                string NotesTableName = MDAL.GetHeaderTableName("Digital_Notes");
                #endregion

                #region Create Query
                Query = "SELECT A.[CVE_ENC],A.[CVE_BLOQ],A.[NUM_DOC],A.[FHA_ALTA],A.[FHA_CAMBIO],A.[USUARIO],A.[ULTIMOUSR],A.[ACTUALIZADO],A.[NUMDOCPADRE],A.[BLQPADRE],A.[CONT_ENC],A.[ClavePropietario],A.[NoControl],A.[NoOrden],A.[NoRemision],A.[ClaveDocto],A.[FileFullName],A.[ClavePadre],A.[Observaciones]";
                Query += ",A.[IsChecked] ";
                Query += ",B.Descripcion ";
                // HasObservaciones is 1 when the document has at least one live note row. isnull
                // turns the missing join value of a document without notes into 0.
                Query += ",(case when isnull(C.[Notas],0)=0 then CAST(0 AS BIT) else CAST(1 AS BIT) end) as HasObservaciones ";
                Query += " FROM " + HeaderTableName + " A";
                // The type description is matched on both ClaveDocto and the same ClavePadre, so a
                // type key reused under another parent does not attach here.
                Query += " LEFT OUTER JOIN " + DoctosTiposTableName + " B on (b.ClaveDocto = a.ClaveDocto and b.ClavePadre = '" + SqlText(ClavePadre) + "' and b.num_doc > 0)";
                // Counting notes per DocumentoId in a subquery gives at most one C row per
                // document; joining the notes table directly would repeat the document once per
                // note.
                Query += " LEFT OUTER JOIN (select cc.DocumentoId, count(cc.DocumentoId) as Notas from " + NotesTableName + " cc where (cc.num_doc>0) group by cc.DocumentoId) C on (A.NUM_DOC=C.DocumentoId)";
                Query += " WHERE a.ClavePropietario = '" + SqlText(ClavePropietario) + "'";
                // Both sides pass through dbo.fGetNumericValueString and are converted to
                // numeric(18,0), so the match is numeric. A NULL stored NoControl is treated as
                // '0'.
                Query += " AND convert(numeric(18,0),dbo.fGetNumericValueString(IsNull(a.NoControl,'0'))) = convert(numeric(18,0),dbo.fGetNumericValueString(IsNull('"+SqlText(NoControl)+"','0')))" ;
                Query += " AND a.ClavePadre = '" + SqlText(ClavePadre) + "'";
                Query += " AND a.ClaveDocto IS NOT NULL";
                Query += " AND a.num_doc > 0";
                #endregion

                Dt = SqlHelper.ExecuteDatatable(Query, this.ConnectionString);
                return Dt;
            }
            catch (Exception Ex)
            {
                throw new Exception(string.Format("CLS_DigitalDocumentsDAL.GetDigitalDocumentsList: {0}", Ex.Message));
            }
        }

        /// <summary>
        /// Same filters and columns as GetDigitalDocumentsList, except that HasObservaciones is
        /// computed from the row's own Observaciones column instead of from the notes book.
        /// </summary>
        public DataTable GetDigitalDocumentListByTypeDoc(string ClavePropietario, string NoControl, string ClavePadre)
        {
            string Query = string.Empty;
            DataTable Dt = new DataTable();

            try
            {

                #region Get Table Name
                string HeaderTableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
                string DoctosTiposTableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName("Digital_DoctosTipos");
                #endregion

                #region Create Query
                Query = "SELECT A.[CVE_ENC],A.[CVE_BLOQ],A.[NUM_DOC],A.[FHA_ALTA],A.[FHA_CAMBIO],A.[USUARIO],A.[ULTIMOUSR],A.[ACTUALIZADO],A.[NUMDOCPADRE],A.[BLQPADRE],A.[CONT_ENC],A.[ClavePropietario],A.[NoControl],A.[NoOrden],A.[NoRemision],A.[ClaveDocto],A.[FileFullName],A.[ClavePadre],A.[Observaciones]";
                Query += ",A.[IsChecked] ";
                Query += ",B.Descripcion ";
                // Whitespace-only text counts as empty because of rtrim, so "   " gives 0, the
                // same as NULL.
                Query += ",(case when rtrim(A.[Observaciones])='' or A.[Observaciones] is NULL then CAST(0 AS BIT) else CAST(1 AS BIT) end) as HasObservaciones ";
                Query += " FROM " + HeaderTableName + " A";
                Query += " LEFT OUTER JOIN " + DoctosTiposTableName + " B on (b.ClaveDocto = a.ClaveDocto and b.ClavePadre = '" + SqlText(ClavePadre) + "' and b.num_doc > 0)";
                Query += " WHERE a.ClavePropietario = '" + SqlText(ClavePropietario) + "'";
                Query += " AND convert(numeric(18,0),dbo.fGetNumericValueString(IsNull(a.NoControl,'0'))) = convert(numeric(18,0),dbo.fGetNumericValueString(IsNull('" + SqlText(NoControl) + "','0')))";
                Query += " AND a.ClavePadre = '" + SqlText(ClavePadre) + "'";
                Query += " AND a.ClaveDocto IS NOT NULL";
                Query += " AND a.num_doc > 0";
                #endregion

                Dt = SqlHelper.ExecuteDatatable(Query, this.ConnectionString);
                return Dt;
            }
            catch (Exception Ex)
            {
                string StrErr = string.Format("CLS_DigitalDocumentsDAL.GetDigitalDocumentsList: {0}", Ex.Message);
                // The wrapped message is also written to standard output before it is rethrown.
                Console.WriteLine(StrErr);
                throw new Exception(StrErr);
            }
            
        }

        /// <summary>
        /// Returns the FileData bytes of the row whose num_doc equals DocumentInfo.Id. Returns null
        /// when no row exists or the column is NULL.
        /// </summary>
        public byte[] GetDocumentFileFromDb(CLS_DigitalDocumentsInfo DocumentInfo)
        {
            string Query;
            try
            {

                CLS_MAESTRA Maestra = new CLS_MAESTRA { ConnectionString = this.ConnectionString };
                string FileTableName = Maestra.GetHeaderTableName(BookName);
                string FileColName = "FileData";
                Query = string.Format("select {0} from {1} where (num_doc={2})"
                                    , FileColName
                                    , FileTableName
                                    , DocumentInfo.Id
                                    );

                DataTable Dt = SqlHelper.ExecuteDatatable(Query, (SqlConnection)null, (SqlTransaction)null);
                // A NULL column is DBNull, whose ToString is empty, so the cast below is skipped.
                // A stored byte array converts to the non-empty "System.Byte[]", so it passes the
                // check.
                if ((Dt != null) && (Dt.Rows.Count > 0) && (string.IsNullOrEmpty(Dt.Rows[0][FileColName].ToString())) == false)
                {
                    byte[] bFile = (byte[])Dt.Rows[0][FileColName];

                    if (bFile != null)
                    {
                        return bFile;
                    }
               
                }
                return null;

            }
            catch (Exception Ex)
            {
                throw Ex;
            }
        }

        /// <summary>
        /// Lists documents of one type under the fixed parent key "FactRecibidas", across all
        /// owners and control numbers.
        /// </summary>
        public DataTable GetDigitalDocumentListByTypeDoc(string TypeDocument)
        {
            string Query = string.Empty;
            DataTable Dt = new DataTable();

            try
            {

                #region Get Table Name
                string HeaderTableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName(BookName);
                string DoctosTiposTableName = new CLS_MAESTRA { ConnectionString = this.ConnectionString }.GetHeaderTableName("Digital_DoctosTipos");
                #endregion

                #region Create Query
                // Fixed literal, so it is not passed through SqlText, unlike the TypeDocument
                // value.
                string ClavePadre = "FactRecibidas";

                Query = "SELECT A.[CVE_ENC],A.[CVE_BLOQ],A.[NUM_DOC],A.[FHA_ALTA],A.[FHA_CAMBIO],A.[USUARIO],A.[ULTIMOUSR],A.[ACTUALIZADO],A.[NUMDOCPADRE],A.[BLQPADRE],A.[CONT_ENC],A.[ClavePropietario],A.[NoControl],A.[NoOrden],A.[NoRemision],A.[ClaveDocto],A.[FileFullName],A.[ClavePadre],A.[Observaciones]";
                Query += ",A.[IsChecked] ";
                Query += ",B.Descripcion ";
                Query += ",(case when rtrim(A.[Observaciones])='' or A.[Observaciones] is NULL then CAST(0 AS BIT) else CAST(1 AS BIT) end) as HasObservaciones ";
                Query += " FROM " + HeaderTableName + " A";
                // This join matches types on ClaveDocto only. If Digital_DoctosTipos holds the
                // same ClaveDocto under several parents, each document row appears once per live
                // match.
                Query += " LEFT OUTER JOIN " + DoctosTiposTableName + " B on (b.ClaveDocto = a.ClaveDocto and b.num_doc > 0)";
                Query += " WHERE a.ClavePadre = '" + ClavePadre + "'";
                Query += " AND a.ClaveDocto = '" + SqlText(TypeDocument) + "'";
                Query += " AND a.ClaveDocto IS NOT NULL";
                Query += " AND a.num_doc > 0";
                #endregion

                Dt = SqlHelper.ExecuteDatatable(Query, this.ConnectionString);
                return Dt;
            }
            catch (Exception Ex)
            {
                throw new Exception(string.Format("CLS_DigitalDocumentsDAL.GetDigitalDocumentsList: {0}", Ex.Message));
            }

        }
        
	}
}
