Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.EVRERA.DataAccess

Namespace DataLayer
''' <summary>
''' Data access for document-type records kept in the book named by BookName, one header row per
''' type keyed by num_doc. Reads map table rows into CLS_TipoDocumentoInfo; writes hand field lists
''' to InsertinBook and UpdateinBook. Every public method catches any exception, writes a prefixed
''' message to the console and throws a new plain Exception carrying only that message, so callers
''' see neither the original type nor its stack.
''' </summary>
Public Class CLS_TipoDocumentoDAL
    ''' <summary>
    ''' Book key passed to GetHeaderTableName, InsertinBook and UpdateinBook; the physical header
    ''' table for reads is resolved from it per connection.
    ''' </summary>
    Public Const BookName As String = "COM_TipoDocumento"
    ''' <summary>
    ''' Used as a literal table name only by GetTiposDocumento, which skips the GetHeaderTableName
    ''' lookup the other reads do.
    ''' </summary>
    Public Const HeaderTableName As String = "COM_TipoDocumentoENC"
    Public Const DetailTableName As String = "COM_TipoDocumentoDET"
    Public Const BindingName As String = "Binding-COM_TipoDocumento"
    Public Const SubSetName As String = "SubSet-COM_TipoDocumento"

#Region "Public functions"
    ''' <summary>
    ''' Resolves the header table on the system connection and maps the first row whose num_doc
    ''' equals the argument. When no row matches it still returns a new, unfilled
    ''' CLS_TipoDocumentoInfo rather than Nothing, so callers must inspect a property such as Id to
    ''' tell "not found" apart. Only Relacion1 and Relacion2 fall back to 0 on DBNull; a DBNull in
    ''' any other mapped column makes its cast throw, which the Catch rewraps.
    ''' </summary>
    Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_TipoDocumentoInfo
        Dim dt As DataTable
        Try
            Dim strHeaderTable As String = GetHeaderTableName(BookName, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            ' Num_Doc is an Integer, so only digits reach the SQL text; for 5 the query ends in
            ' "where num_doc = 5".
            Dim strSQL As String = String.Format("Select * from {0} where num_doc = {1}", strHeaderTable, Num_Doc)
            dt = SqlHelper.ExecuteDatatable(strSQL, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            Dim OReturnValue As New CLS_TipoDocumentoInfo()

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

                OReturnValue.Id = CInt(dt.Rows(0)("num_doc"))
                OReturnValue.Nombre = CStr(dt.Rows(0)("Nombre"))
                OReturnValue.Modificable = CStr(dt.Rows(0)("Modificable"))
                OReturnValue.ControldePrecio = CStr(dt.Rows(0)("ControldePrecio"))
                OReturnValue.TipodeDocumento = CDbl(dt.Rows(0)("TipodeDocumento"))
                ' IIf evaluates both branches, but reading the DBNull value is harmless; only the
                ' chosen one reaches CDbl, giving 0 for a null column.
                OReturnValue.Relacion1 = CDbl(IIf(IsDBNull(dt.Rows(0)("Relacion1")) = True, 0, dt.Rows(0)("Relacion1")))
                OReturnValue.Relacion2 = CDbl(IIf(IsDBNull(dt.Rows(0)("Relacion2")) = True, 0, dt.Rows(0)("Relacion2")))
                OReturnValue.NextFolio = CDbl(dt.Rows(0)("NextFolio"))
                OReturnValue.GeneraPoliza = CStr(dt.Rows(0)("GeneraPoliza"))

            End If

            Return OReturnValue

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function

    ''' <summary>
    ''' Filtro is raw SQL appended as written after "num_doc &gt; 0 and", so it must be a complete
    ''' boolean expression; "Nombre = 'Compra'" yields "where num_doc &gt; 0 and Nombre = 'Compra'
    ''' ". An empty Filtro leaves a dangling "and", the query fails and the error is rewrapped. With
    ''' several matches, only row 0 is mapped and the query sets no order.
    ''' </summary>
    Public Function GetEntityObject(ByVal Filtro As String) As CLS_TipoDocumentoInfo
        Dim dt As DataTable
        Try
            Dim strHeaderTable As String = GetHeaderTableName(BookName, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            ' The literal "0" keeps rows with num_doc of 0 or below out of results, matching the
            ' condition used by GetTiposDocumento.
            Dim strSQL As String = String.Format("Select * from {0} where num_doc > {1} and {2} ", strHeaderTable, "0", Filtro)
            dt = SqlHelper.ExecuteDatatable(strSQL, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            Dim OReturnValue As New CLS_TipoDocumentoInfo()

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

                OReturnValue.Id = CInt(dt.Rows(0)("num_doc"))
                OReturnValue.Nombre = CStr(dt.Rows(0)("Nombre"))
                OReturnValue.Modificable = CStr(dt.Rows(0)("Modificable"))
                OReturnValue.ControldePrecio = CStr(dt.Rows(0)("ControldePrecio"))
                OReturnValue.TipodeDocumento = CDbl(dt.Rows(0)("TipodeDocumento"))
                OReturnValue.Relacion1 = CDbl(IIf(IsDBNull(dt.Rows(0)("Relacion1")) = True, 0, dt.Rows(0)("Relacion1")))
                OReturnValue.Relacion2 = CDbl(IIf(IsDBNull(dt.Rows(0)("Relacion2")) = True, 0, dt.Rows(0)("Relacion2")))
                OReturnValue.NextFolio = CDbl(dt.Rows(0)("NextFolio"))
                OReturnValue.GeneraPoliza = CStr(dt.Rows(0)("GeneraPoliza"))

            End If

            Return OReturnValue

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function

    ''' <summary>
    ''' Returns one entry per header row with num_doc above 0, in the order the query returns them.
    ''' With no rows the result is an empty list, not Nothing, because OReturnValue is set to
    ''' OFilterValue whenever the query succeeds.
    ''' </summary>
    Public Function GetTiposDocumento() As List(Of CLS_TipoDocumentoInfo)
        Dim OReturnValue As List(Of CLS_TipoDocumentoInfo) = Nothing
        Dim OFilterValue As New List(Of CLS_TipoDocumentoInfo)
        Dim dt As DataTable
        Dim i As Integer
        Try
            Dim strSQL As String = String.Format("Select * from {0} where num_doc > 0", HeaderTableName)


            dt = SqlHelper.ExecuteDatatable(strSQL, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

                For i = 0 To dt.Rows.Count - 1
                    Dim TipoDocumento As New CLS_TipoDocumentoInfo()
                    TipoDocumento.Id = CInt(dt.Rows(i)("num_doc"))
                    TipoDocumento.Nombre = CStr(dt.Rows(i)("Nombre"))
                    TipoDocumento.Modificable = CStr(dt.Rows(i)("Modificable"))
                    TipoDocumento.ControldePrecio = CStr(dt.Rows(i)("ControldePrecio"))
                    ' Unlike GetEntityObject, TipodeDocumento and NextFolio here also default to 0
                    ' on DBNull; the four text columns still throw on DBNull.
                    TipoDocumento.TipodeDocumento = CDbl(IIf(IsDBNull(dt.Rows(i)("TipodeDocumento")) = True, 0, dt.Rows(i)("TipodeDocumento")))
                    TipoDocumento.Relacion1 = CDbl(IIf(IsDBNull(dt.Rows(i)("Relacion1")) = True, 0, dt.Rows(i)("Relacion1")))
                    TipoDocumento.Relacion2 = CDbl(IIf(IsDBNull(dt.Rows(i)("Relacion2")) = True, 0, dt.Rows(i)("Relacion2")))
                    TipoDocumento.NextFolio = CDbl(IIf(IsDBNull(dt.Rows(i)("NextFolio")) = True, 0, dt.Rows(i)("NextFolio")))
                    TipoDocumento.GeneraPoliza = CStr(dt.Rows(i)("GeneraPoliza"))
                    OFilterValue.Add(TipoDocumento)
                Next

            End If

            OReturnValue = OFilterValue

        Catch ex As Exception
            Dim sTemp As String
            ' The message prefix names GetEntityObject, so log entries from this method read as
            ' coming from that one.
            sTemp = String.Format("CLS_TipoDocumentoDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

        Return OReturnValue
    End Function

    ''' <summary>
    ''' Writes a new record through the system connection. num_doc is not in the field list, so the
    ''' key comes from InsertinBook, and its return value is what Replicate treats as the new row's
    ''' num_doc. A Nothing argument is thrown inside the Try, so the caller gets
    ''' "CLS_TipoDocumentoDAL.Insert: " followed by that message.
    ''' </summary>
    Public Function Insert(ByVal EntityObject As CLS_TipoDocumentoInfo) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim Fields As New List(Of CLS_FieldValues)
                    With EntityObject
                        Fields.Add(New CLS_FieldValues("Nombre", .Nombre, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("Modificable", .Modificable, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("ControldePrecio", .ControldePrecio, ModEnums.FieldType.Text))
                        ' Numeric properties are turned into text with CStr and tagged Numeric, so
                        ' the field list carries every value as a string alongside its type.
                        Fields.Add(New CLS_FieldValues("TipodeDocumento", CStr(.TipodeDocumento), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion1", CStr(.Relacion1), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion2", CStr(.Relacion2), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("NextFolio", CStr(.NextFolio), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("GeneraPoliza", .GeneraPoliza, ModEnums.FieldType.Text))

                    End With

                    Return InsertinBook(BookName, Fields, Nothing, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Tipo de Documento.")
            End If

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.Insert: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function
    ''' <summary>
    ''' Same field list as the other Insert, but written through ConnString; Replicate uses this one
    ''' to insert into the target database.
    ''' </summary>
    Public Function Insert(ByVal EntityObject As CLS_TipoDocumentoInfo, ByVal ConnString As String) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim Fields As New List(Of CLS_FieldValues)
                    With EntityObject
                        Fields.Add(New CLS_FieldValues("Nombre", .Nombre, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("Modificable", .Modificable, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("ControldePrecio", .ControldePrecio, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("TipodeDocumento", CStr(.TipodeDocumento), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion1", CStr(.Relacion1), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion2", CStr(.Relacion2), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("NextFolio", CStr(.NextFolio), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("GeneraPoliza", .GeneraPoliza, ModEnums.FieldType.Text))

                    End With

                    Return InsertinBook(BookName, Fields, Nothing, ConnString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Tipo de Documento.")
            End If

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.Insert: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function
    ''' <summary>
    ''' Unlike Insert, the field list includes num_doc, and .Id is also passed as the key
    ''' UpdateinBook uses to find the row, so Id must already hold the stored num_doc. The result is
    ''' whatever UpdateinBook returns.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_TipoDocumentoInfo) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim Fields As New List(Of CLS_FieldValues)
                    With EntityObject
                        Fields.Add(New CLS_FieldValues("num_doc", CStr(.Id), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Nombre", .Nombre, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("Modificable", .Modificable, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("ControldePrecio", .ControldePrecio, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("TipodeDocumento", CStr(.TipodeDocumento), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion1", CStr(.Relacion1), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion2", CStr(.Relacion2), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("NextFolio", CStr(.NextFolio), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("GeneraPoliza", .GeneraPoliza, ModEnums.FieldType.Text))
                    End With
                    Return UpdateinBook(BookName, Fields, Nothing, .Id, LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Tipo de Documento.")
            End If

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.Update: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function
    ''' <summary>
    ''' Identical to the other Update except that it writes through ConnString; Replicate calls it
    ''' when the target already holds the record.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_TipoDocumentoInfo, ByVal ConnString As String) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim Fields As New List(Of CLS_FieldValues)
                    With EntityObject
                        Fields.Add(New CLS_FieldValues("num_doc", CStr(.Id), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Nombre", .Nombre, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("Modificable", .Modificable, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("ControldePrecio", .ControldePrecio, ModEnums.FieldType.Text))
                        Fields.Add(New CLS_FieldValues("TipodeDocumento", CStr(.TipodeDocumento), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion1", CStr(.Relacion1), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("Relacion2", CStr(.Relacion2), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("NextFolio", CStr(.NextFolio), ModEnums.FieldType.Numeric))
                        Fields.Add(New CLS_FieldValues("GeneraPoliza", .GeneraPoliza, ModEnums.FieldType.Text))
                    End With
                    Return UpdateinBook(BookName, Fields, Nothing, .Id, ConnString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Tipo de Documento.")
            End If

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.Update: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function


    ''' <summary>
    ''' Copies one record into the database at ConnString while keeping its num_doc. If the target's
    ''' header table already has that num_doc it is updated in place; otherwise it is inserted and
    ''' then renumbered to match. The return value is always 0, since ierrorID is never changed, and
    ''' the results of Update and Insert are dropped, so failure is reported only through the
    ''' rethrown exception. A Nothing EntityObject fails at the Id access and is rewrapped with the
    ''' Replicate prefix.
    ''' </summary>
    Public Function Replicate(ByVal EntityObject As CLS_TipoDocumentoInfo, ByVal ConnString As String) As Integer
        Dim ierrorID As Integer = 0

        Try

            ' The header table is resolved on the target connection, not the system one, so the
            ' lookup and the renumbering below both act on the target's table.
            Dim strHeaderTable As String = GetHeaderTableName(BookName, ConnString)
            Dim strSQL As String = String.Format("Select * from {0} where num_doc = {1}", strHeaderTable, EntityObject.Id)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(strSQL, ConnString)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                Update(EntityObject, ConnString)
            Else
                ' The new row takes the target book's next number, so the source Id is written
                ' over it for a later replication to find.
                Dim NewId As Integer = Insert(EntityObject, ConnString)
                Dim Target As New CLS_BaseDataObject With {.ConnectionString = ConnString}
                ' Parameterized renumber: for source Id 12 and a new row numbered 40, row 40
                ' becomes 12. No collision is possible here because the lookup above found no row
                ' numbered 12. This statement changes only the header table.
                Target.ExecuteNonQuery(String.Format("Update {0} set num_doc = @Id where num_doc = @NewId", strHeaderTable), {"@Id", "@NewId"}, {EntityObject.Id, NewId})
            End If


            ' Reached only when both the lookup and the write succeed.
            Return ierrorID

        Catch ex As Exception
            Dim sTemp As String
            sTemp = String.Format("CLS_TipoDocumentoDAL.Replicate: {0}", ex.Message)
            Console.WriteLine(sTemp)
            Throw New Exception(sTemp)
        End Try

    End Function

#End Region

End Class


End Namespace
