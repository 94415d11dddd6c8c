' Reads and writes priority records (num_doc, Clave, Descripcion) kept in the COM_Prioridad book.
' Reads query the header table directly through SqlHelper and map each row onto CLS_PrioridadInfo.
' Inserts and updates go through the shared book functions with an ordered list of field values.
' Replicate copies one record into another database by reusing the connection-string overloads of
' Update and Insert, then renumbers an inserted row so it keeps the source num_doc. Every method
' wraps a failure in a new Exception prefixed with the class and method name, writes it to the
' console and rethrows it.
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace DataLayer
Public Class CLS_PrioridadDAL
    ''' <summary>
    ''' Book name passed to the shared book functions; GetEntityObject and Replicate resolve their
    ''' header table name from it at run time.
    ''' </summary>
    Public Const BookName As String = "COM_Prioridad"
    Public Const HeaderTableName As String = "COM_PrioridadENC"
    Public Const DetailTableName As String = "COM_PrioridadDET"
    ''' <summary>
    ''' Built from BookName, so this is "Binding-COM_Prioridad"; SubSetName follows the same
    ''' pattern.
    ''' </summary>
    Public Const BindingName As String = "Binding-" & BookName
    Public Const SubSetName As String = "SubSet-" & BookName


    ''' <summary>
    ''' Returns a new CLS_PrioridadInfo whenever the query succeeds; if no header row has this
    ''' num_doc, its fields keep their defaults instead of the method returning Nothing.
    ''' </summary>
    Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_PrioridadInfo
        Try

            Dim sSql As String
            Dim oTable As DataTable
            ' The header table name comes from the book definition on the system connection, not
            ' from the HeaderTableName constant.
            Dim sHeaderTableName As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

            ' Num_Doc is an Integer, so it is formatted as a plain number, e.g. 5 gives "... where
            ' num_doc = 5".
            sSql = String.Format("Select * from {0} where num_doc = {1}", sHeaderTableName, Num_Doc)
            oTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sSql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            GetEntityObject = New CLS_PrioridadInfo
            If Not oTable Is Nothing AndAlso oTable.Rows.Count > 0 Then
                ' Only the first returned row is mapped.
                GetEntityObject.Id = oTable.Rows(0).Item("num_doc")
                GetEntityObject.Clave = oTable.Rows(0).Item("Clave")
                GetEntityObject.Descripcion = oTable.Rows(0).Item("Descripcion")
            End If

        Catch ex As Exception
            ' The original exception is replaced by a plain Exception carrying only its message,
            ' so callers see which method failed but not the original type or stack trace.
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function

    Public Function GetPrioridad() As List(Of CLS_PrioridadInfo)
        GetPrioridad = Nothing
        ' This list is returned even when the query yields no rows, so callers get an empty list
        ' rather than Nothing.
        Dim Prioridad As New List(Of CLS_PrioridadInfo)
        Try
            Dim sSql As String
            Dim oTable As DataTable
            ' Reads the table named by the HeaderTableName constant with no filter, so every
            ' priority record is loaded.
            sSql = String.Format("Select * from {0}", HeaderTableName)
            oTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sSql, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Dim Maestro As CLS_PrioridadInfo
            If Not oTable Is Nothing AndAlso oTable.Rows.Count > 0 Then
                For item As Integer = 0 To oTable.Rows.Count - 1
                    Maestro = New CLS_PrioridadInfo()
                    ' Each row becomes its own CLS_PrioridadInfo, added in the order the query
                    ' returns the rows.
                    Maestro.Id = oTable.Rows(item).Item("num_doc")
                    Maestro.Clave = oTable.Rows(item).Item("Clave")
                    Maestro.Descripcion = oTable.Rows(item).Item("Descripcion")
                    Prioridad.Add(Maestro)
                Next
            End If
            Return Prioridad
        Catch ex As Exception
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.GetPrioridad: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function

#Region "Insert"
    ''' <summary>
    ''' Sends only Clave and Descripcion, leaving num_doc out of the field list; Replicate treats
    ''' the returned value as the number given to the new row.
    ''' </summary>
    Public Function Insert(ByVal EntityObject As CLS_PrioridadInfo) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim lstOrderFields As New List(Of CLS_FieldValues)
                    With EntityObject
                        lstOrderFields.Add(New CLS_FieldValues("Clave", .Clave))
                        lstOrderFields.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With
                    Return CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(BookName, lstOrderFields, Nothing, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                End With
            Else
                ' A null record is rejected here, and the Catch below rewraps the error so the
                ' message reaches the caller prefixed with the method name.
                Throw New Exception("No recibí el parámetro de Prioridad.")
            End If
        Catch ex As Exception
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.Insert: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function
    ''' <summary>
    ''' Same as the single-argument Insert but against the given connection; Replicate uses this
    ''' overload to write into the target database.
    ''' </summary>
    Public Function Insert(ByVal EntityObject As CLS_PrioridadInfo, ByVal ConnString As String) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim lstOrderFields As New List(Of CLS_FieldValues)
                    With EntityObject
                        lstOrderFields.Add(New CLS_FieldValues("Clave", .Clave))
                        lstOrderFields.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With
                    Return CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(BookName, lstOrderFields, Nothing, ConnString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Prioridad.")
            End If
        Catch ex As Exception
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.Insert: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Marks num_doc as the primary key field and also passes Id separately, so Id selects the row
    ''' while Clave and Descripcion are overwritten.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_PrioridadInfo) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim lstOrderFields As New List(Of CLS_FieldValues)
                    With EntityObject
                        ' CStr turns the Integer Id into a string for the field list, e.g. 7
                        ' becomes "7".
                        lstOrderFields.Add(New CLS_FieldValues("num_doc", CStr(.Id), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.PK))
                        lstOrderFields.Add(New CLS_FieldValues("Clave", .Clave))
                        lstOrderFields.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With
                    Return CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(BookName, lstOrderFields, Nothing, EntityObject.Id, PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Prioridad.")
            End If
        Catch ex As Exception
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.Update: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function
    ''' <summary>
    ''' Connection-string overload that Replicate calls when the target already holds the record.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_PrioridadInfo, ByVal ConnString As String) As Integer
        Try
            If Not EntityObject Is Nothing Then
                With EntityObject
                    Dim lstOrderFields As New List(Of CLS_FieldValues)
                    With EntityObject
                        lstOrderFields.Add(New CLS_FieldValues("num_doc", CStr(.Id), CoreFoundation.eBOOK.DataLayer.ModEnums.FieldType.PK))
                        lstOrderFields.Add(New CLS_FieldValues("Clave", .Clave))
                        lstOrderFields.Add(New CLS_FieldValues("Descripcion", .Descripcion))
                    End With
                    Return CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(BookName, lstOrderFields, Nothing, EntityObject.Id, ConnString)
                End With
            Else
                Throw New Exception("No recibí el parámetro de Prioridad.")
            End If
        Catch ex As Exception
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.Update: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Copies one record into the database behind ConnString, matching rows by the source Id.
    ''' </summary>
    Public Function Replicate(ByVal EntityObject As CLS_PrioridadInfo, ByVal ConnString As String) As Integer
        Dim Result As Integer = 0
        Try
            Dim oTable As DataTable
            Dim sSql As String
            ' Resolved through ConnString, so the existence check and the later renumbering both
            ' address the target's header table.
            Dim sHeaderTableName As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName, ConnString)
            ' A Nothing EntityObject fails here with a null reference, which the Catch rewraps.
            sSql = String.Format("Select * from {0} where num_doc = {1}", sHeaderTableName, EntityObject.Id)
            oTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sSql, ConnString)
            If Not oTable Is Nothing AndAlso oTable.Rows.Count > 0 Then
                ' An existing target row with the same num_doc is overwritten in place.
                Update(EntityObject, ConnString)
            Else
                ' The new row takes the target book's next number, so the source Id is written
                ' over it for a later replication to find.
                Dim NewId As Integer = Insert(EntityObject, ConnString)
                Dim Target As New CLS_BaseDataObject With {.ConnectionString = ConnString}
                ' Example: source Id 7 is absent from the target, Insert returns 12, and this
                ' statement sets num_doc = 7 where num_doc = 12; it must run after Insert because
                ' it needs NewId, and both values are passed as parameters.
                Target.ExecuteNonQuery(String.Format("Update {0} set num_doc = @Id where num_doc = @NewId", sHeaderTableName), {"@Id", "@NewId"}, {EntityObject.Id, NewId})
            End If
            Return Result
        Catch ex As Exception
            ' Failures in the lookup, the insert or the renumbering all arrive here; if the
            ' renumbering fails after Insert, the new row keeps the number the target assigned it.
            Dim sBuilder As String = String.Empty
            sBuilder = String.Format("CLS_PrioridadDAL.Replicate: {0}", ex.Message)
            Console.WriteLine(sBuilder)
            Throw New Exception(sBuilder)
        End Try
    End Function

End Class
End Namespace
