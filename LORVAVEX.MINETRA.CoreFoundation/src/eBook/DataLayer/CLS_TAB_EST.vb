Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.DataLayer

    ''' <summary>
    ''' The helps (lookups) and bindings of the books, table dbTAB_EST.
    ''' </summary>
    Public Class CLS_TAB_EST

        ''' <summary>
        ''' The rows whose Code and Description equal the criteria's (those set).
        ''' </summary>
        Public Function FindBy(ByVal Criteria As CLS_TabEstInfo) As List(Of CLS_TabEstInfo)
            ' Nothing in a criterion becomes "", and an empty parameter makes its test true, so
            ' unset criteria match every row; for example, only Description
            ' "AYUDA-eCuentas(Nivel8)" set returns the rows with that description, ordered by Id.
            Return Read("WHERE (@Code = '' OR Code = @Code) AND (@Description = '' OR Description = @Description) ORDER BY Id",
                        "@Code", If(Criteria.Code, ""), "@Description", If(Criteria.Description, ""))
        End Function

        ''' <summary>
        ''' Stores a new row; returns its id.
        ''' </summary>
        Public Function Insert(ByVal Info As CLS_TabEstInfo) As Integer
            ' The INSERT and SCOPE_IDENTITY run in one batch, so the scalar is the identity this
            ' insert created; Status is written as its integer value.
            With Info
                .Id = CInt(CLS_Db.Scalar(Nothing, "INSERT INTO dbTAB_EST (Code, Description, TableName, Field1, Field2, Header1, Header2, Status) VALUES (@Code, @Description, @TableName, @Field1, @Field2, @Header1, @Header2, @Status); SELECT CAST(SCOPE_IDENTITY() AS int)",
                                         "@Code", .Code, "@Description", .Description, "@TableName", .TableName, "@Field1", .Field1, "@Field2", .Field2,
                                         "@Header1", .Header1, "@Header2", .Header2, "@Status", CInt(.Status)))
                ' The new id is also stored on the caller's Info object, not only returned.
                Return .Id
            End With
        End Function

        ''' <summary>
        ''' The where text is appended after the table name, so it must begin with WHERE or ORDER
        ''' BY; args are parameter name and value pairs.
        ''' </summary>
        Friend Function Read(ByVal where As String, ByVal ParamArray args() As Object) As List(Of CLS_TabEstInfo)
            ' Text columns go through ToString, so a DBNull becomes ""; no matching rows gives an
            ' empty list.
            Return (From r As DataRow In CLS_Db.Table(Nothing, "SELECT * FROM dbTAB_EST " & where, args).Rows
                    Select New CLS_TabEstInfo With {.Id = CInt(r("Id")), .Code = r("Code").ToString(), .Description = r("Description").ToString(),
                        .TableName = r("TableName").ToString(), .Field1 = r("Field1").ToString(), .Field2 = r("Field2").ToString(),
                        .Header1 = r("Header1").ToString(), .Header2 = r("Header2").ToString(), .Status = CType(CInt(r("Status")), CLS_TabEstInfo.eStatus)}).ToList()
        End Function

    End Class

End Namespace
