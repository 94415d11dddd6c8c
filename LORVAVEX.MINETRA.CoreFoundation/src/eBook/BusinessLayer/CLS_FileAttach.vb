Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' Files attached to records (table dbFileAttach): ProgramSec names the kind of record, IdSec its id.
    ''' </summary>
    Public Class CLS_FileAttach

        Public Property ConnectionString As String

        ''' <summary>
        ''' Stores the file (new when Id is 0); returns its id.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_FileAttachInfo) As Integer
            Dim args As Object() = {"@Id", Info.Id, "@ProgramSec", Info.ProgramSec, "@IdSec", Info.IdSec, "@AttachDate", Info.AttachDate, "@FileName", Info.FileName,
                                    "@FileData", If(CType(Info.FileData, Object), DBNull.Value), "@ContentType", Info.ContentType}
            If Info.Id > 0 Then
                CLS_Db.Execute(ConnectionString, "UPDATE dbFileAttach SET ProgramSec = @ProgramSec, IdSec = @IdSec, AttachDate = @AttachDate, FileName = @FileName, FileData = @FileData, ContentType = @ContentType WHERE Id = @Id", args)
            Else
                Info.Id = CInt(CLS_Db.Scalar(ConnectionString, "INSERT INTO dbFileAttach (ProgramSec, IdSec, AttachDate, FileName, FileData, ContentType) VALUES (@ProgramSec, @IdSec, @AttachDate, @FileName, @FileData, @ContentType); SELECT CAST(SCOPE_IDENTITY() AS int)", args))
            End If
            Return Info.Id
        End Function

        ''' <summary>
        ''' The first file of the record (with its data when WithData); a new one (Id 0) for that record
        ''' when it has none.
        ''' </summary>
        Public Function GetFileAttach(ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal WithData As Boolean) As CLS_FileAttachInfo
            Return If(FindBy(New CLS_FileAttachInfo With {.ProgramSec = ProgramSec, .IdSec = IdSec}, WithData).FirstOrDefault(),
                      New CLS_FileAttachInfo With {.ProgramSec = ProgramSec, .IdSec = IdSec})
        End Function

        ''' <summary>
        ''' The files of the criteria's ProgramSec and IdSec (those set), with their data when WithData.
        ''' </summary>
        Public Function FindBy(ByVal Criteria As CLS_FileAttachInfo, ByVal WithData As Boolean) As List(Of CLS_FileAttachInfo)
            Dim dt As DataTable = CLS_Db.Table(ConnectionString, String.Format("SELECT Id, ProgramSec, IdSec, AttachDate, FileName, ContentType{0} FROM dbFileAttach WHERE (@ProgramSec = '' OR ProgramSec = @ProgramSec) AND (@IdSec = 0 OR IdSec = @IdSec) ORDER BY Id", If(WithData, ", FileData", "")),
                                               "@ProgramSec", If(Criteria.ProgramSec, ""), "@IdSec", Criteria.IdSec)
            Return (From r As DataRow In dt.Rows
                    Select New CLS_FileAttachInfo With {.Id = CInt(r("Id")), .ProgramSec = r("ProgramSec").ToString(), .IdSec = CInt(r("IdSec")),
                        .AttachDate = If(IsDBNull(r("AttachDate")), Nothing, CDate(r("AttachDate"))), .FileName = r("FileName").ToString(), .ContentType = r("ContentType").ToString(),
                        .FileData = If(WithData AndAlso Not IsDBNull(r("FileData")), CType(r("FileData"), Byte()), Nothing)}).ToList()
        End Function

        Public Function SimpleHelpFindBy(ByVal Criteria As CLS_FileAttachInfo) As List(Of CLS_FileAttachInfo)
            Return FindBy(Criteria, False)
        End Function

        Public Sub Delete(ByVal Id As Integer)
            CLS_Db.Execute(ConnectionString, "DELETE FROM dbFileAttach WHERE Id = @Id", "@Id", Id)
        End Sub

    End Class

    ''' <summary>
    ''' A file kept for a field of a book document (attached under ProgramSec "&lt;book id&gt;|&lt;section&gt;|&lt;field&gt;",
    ''' IdSec = the document number).
    ''' </summary>
    Public Class CLS_FileFieldAttachmentBAL

        Public Property ConnectionString As String

        ''' <summary>
        ''' The name of the file kept for the field, "" when none.
        ''' </summary>
        Public Function GetFileName(ByVal BookId As Integer, ByVal Section As String, ByVal DocId As Integer, ByVal FieldName As String) As String
            Return New CLS_FileAttach With {.ConnectionString = ConnectionString}.GetFileAttach(Key(BookId, Section, FieldName), DocId, False).FileName
        End Function

        ''' <summary>
        ''' Keeps the file for the field (replacing the one kept before).
        ''' </summary>
        Public Sub UploadFile(ByVal BookId As Integer, ByVal Section As String, ByVal HeaderId As Integer, ByVal FieldName As String, ByVal Owner As String, ByVal FilePath As String)
            Dim files As New CLS_FileAttach With {.ConnectionString = ConnectionString}
            Dim info As CLS_FileAttachInfo = files.GetFileAttach(Key(BookId, Section, FieldName), HeaderId, False)
            info.FileName = IO.Path.GetFileName(FilePath)
            info.FileData = IO.File.ReadAllBytes(FilePath)
            info.ContentType = IO.Path.GetExtension(FilePath)
            info.AttachDate = Now
            files.Save(info)
        End Sub

        Private Shared Function Key(ByVal BookId As Integer, ByVal Section As String, ByVal FieldName As String) As String
            Return String.Format("{0}|{1}|{2}", BookId, Section, FieldName)
        End Function

    End Class

End Namespace
