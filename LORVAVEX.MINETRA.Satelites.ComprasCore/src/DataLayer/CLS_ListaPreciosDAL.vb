Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA

Namespace DataLayer
''' <summary>
''' Maps rows of the price-list book to CLS_ListaPreciosInfo objects for reading, and turns those
''' objects into field/value lists that the eBOOK functions write back. Reads in this class use the
''' system connection string from [GLOBAL].CONFIG, while the Insert and Update overloads that take
''' ConnString write to the connection the caller supplies.
''' </summary>
Public Class CLS_ListaPreciosDAL

    ''' <summary>
    ''' Book name passed to GetHeaderTableName to find the physical header table, and to
    ''' InsertinBook and UpdateinBook as the write target.
    ''' </summary>
    Public Const BookName As String = "COM_ListaPrecios"
    ''' <summary>
    ''' Table name that GetListaPrecios queries as it stands, without looking it up through the
    ''' book.
    ''' </summary>
    Public Const HeaderTableName As String = "COM_ListaPreciosENC"
    Public Const DetailTableName As String = "COM_ListaPreciosDET"
    Public Const BindingName As String = "Binding-COM_ListaPrecios"
    Public Const SubSetName As String = "SubSet-COM_ListaPrecios"

#Region "Llenar Objecto"
    ''' <summary>
    ''' Loads one price-list record by document number. For example, Num_Doc = 42 builds "Select *
    ''' from &lt;header table&gt; where num_doc = 42". The first returned row is copied into a new
    ''' object. If no row matches, the caller gets an object with default property values rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_ListaPreciosInfo

        Try

            ' The header table name is resolved from the book on every call, using the system
            ' connection string.
            Dim Hd_Table As String = eBOOK.DataLayer.Functions.GetHeaderTableName(BookName, [GLOBAL].CONFIG.SystemConnectionString)
            ' Crear la sentencia SQL.
            Dim s As String = String.Format("Select * from {0} where num_doc = {1}", Hd_Table, Num_Doc)
            ' Obtener el DataTable.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(s, [GLOBAL].CONFIG.SystemConnectionString)
            ' Crear el objeto de negocios.
            Dim o As New CLS_ListaPreciosInfo

            ' Only row 0 is read, so an empty or missing result leaves the new object unfilled.
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' Column values are converted implicitly to the property types, so a value that
                ' cannot convert raises an exception that the Catch below wraps.
                o.Id = dt.Rows(0)("Num_Doc")
                o.ClaveProveedor = dt.Rows(0)("ClaveProveedor")
                o.ClaveArticulo = dt.Rows(0)("ClaveArticulo")
                o.PrecioArticulo = dt.Rows(0)("PrecioArticulo")
                o.FechaCompra = dt.Rows(0)("FechaCompra")
            End If

            Return o

        Catch ex As Exception
            ' Writes the prefixed message to the console and throws a new Exception that carries
            ' only that text. The original exception is not attached as an inner exception, so
            ' callers see the message but not its original type or stack.
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
    End Function

    ''' <summary>
    ''' Same mapping as the Num_Doc overload, but Filtro is placed verbatim after WHERE. The caller
    ''' must therefore pass a complete SQL condition, such as "ClaveProveedor = 'P01'". When several
    ''' rows match, only the first row the database returns is used, and without an ORDER BY that
    ''' row is not fixed.
    ''' </summary>
    Public Function GetEntityObject(ByVal Filtro As String) As CLS_ListaPreciosInfo

        Try
            ' The table name is resolved the same way as in the Num_Doc overload, so both lookups
            ' read the same header table.
            Dim Hd_Table As String = eBOOK.DataLayer.Functions.GetHeaderTableName(BookName, [GLOBAL].CONFIG.SystemConnectionString)
            ' Crear la sentencia SQL.
            Dim s As String = String.Format("Select * from {0} where {1}", Hd_Table, Filtro)
            ' Obtener el DataTable.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(s, [GLOBAL].CONFIG.SystemConnectionString)
            ' Crear el objeto de negocios.
            Dim o As New CLS_ListaPreciosInfo

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                o.Id = dt.Rows(0)("Num_Doc")
                o.ClaveProveedor = dt.Rows(0)("ClaveProveedor")
                o.ClaveArticulo = dt.Rows(0)("ClaveArticulo")
                o.PrecioArticulo = dt.Rows(0)("PrecioArticulo")
                o.FechaCompra = dt.Rows(0)("FechaCompra")
            End If

            Return o

        Catch ex As Exception
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the header table as a list with one object per row, in the order the
    ''' database returns them. An empty table yields an empty list.
    ''' </summary>
    Public Function GetListaPrecios() As List(Of CLS_ListaPreciosInfo)

        ' This stays Nothing until the query succeeds. Because the Catch always rethrows, the
        ' final Return is only reached after ListComp has been assigned.
        Dim oListPreciosInfo As List(Of CLS_ListaPreciosInfo) = Nothing

        Dim ListComp As New List(Of CLS_ListaPreciosInfo)
        Try
            ' Crear la sentencia SQL.
            Dim sSQL As String = String.Format("Select * from {0}", HeaderTableName)
            ' Obtener el DataTable.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(sSQL, [GLOBAL].CONFIG.SystemConnectionString)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' Loops from 0 to Count - 1, so a table with 3 rows produces 3 objects with
                ' indexes 0, 1 and 2.
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' Crear el objeto de negocios.
                    Dim ListaPrecio As New CLS_ListaPreciosInfo
                    ' Llenar el Objeto de Negocios.
                    ListaPrecio.Id = dt.Rows(i)("Num_Doc")
                    ListaPrecio.ClaveProveedor = dt.Rows(i)("ClaveProveedor")
                    ListaPrecio.ClaveArticulo = dt.Rows(i)("ClaveArticulo")
                    ListaPrecio.PrecioArticulo = dt.Rows(i)("PrecioArticulo")
                    ListaPrecio.FechaCompra = dt.Rows(i)("FechaCompra")

                    ListComp.Add(ListaPrecio)
                Next
            End If

            oListPreciosInfo = ListComp

        Catch ex As Exception
            ' Failures here are logged and rethrown with the same prefix that GetEntityObject
            ' uses.
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
        Return oListPreciosInfo
    End Function

#End Region

#Region "Insert"
    ''' <summary>
    ''' Builds the four data fields and hands them to InsertinBook using the system connection
    ''' string, then returns whatever integer InsertinBook returns. Num_Doc is not in the list, so
    ''' the new record's number is left to InsertinBook.
    ''' </summary>
    Public Function Insert(ByVal EntityObject As CLS_ListaPreciosInfo) As Integer

        Try
            ' The null check runs before any database work. Its exception is caught below and
            ' rethrown with the "CLS_ListaPreciosDAL.Insert:" prefix.
            If EntityObject Is Nothing Then
                Throw New Exception("No recibí el parámetro de Estatus.")
            End If

            ' Llenar la lista de valores a guardar.
            With EntityObject
                ' Each entry pairs a column name, the value from the object, and a field-type tag.
                ' The column names match the ones GetEntityObject reads back.
                Dim ListOf As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveProveedor", .ClaveProveedor, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveArticulo", .ClaveArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "PrecioArticulo", .PrecioArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtNumeric))
                ' FechaCompra is tagged dtFecha and PrecioArticulo dtNumeric, while both keys are
                ' tagged dtString.
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "FechaCompra", .FechaCompra, eBOOK.DataLayer.ModEnums.FieldType.dtFecha))


                ' Insertar...
                Return eBOOK.DataLayer.Functions.InsertinBook(BookName, ListOf, Nothing, [GLOBAL].CONFIG.SystemConnectionString)
            End With

        Catch ex As Exception
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.Insert: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
    End Function

    ''' <summary>
    ''' Identical to the single-argument Insert, except that InsertinBook receives the caller's
    ''' ConnString instead of the system connection string.
    ''' </summary>
    Public Function Insert(ByVal EntityObject As CLS_ListaPreciosInfo, _
        ByVal ConnString As String) As Integer

        Try
            If EntityObject Is Nothing Then
                Throw New Exception("No recibí el parámetro de Estatus.")
            End If

            ' Llenar la lista de valores a guardar.
            With EntityObject
                Dim ListOf As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveProveedor", .ClaveProveedor, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveArticulo", .ClaveArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "PrecioArticulo", .PrecioArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtNumeric))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "FechaCompra", .FechaCompra, eBOOK.DataLayer.ModEnums.FieldType.dtFecha))


                ' Insertar...
                Return eBOOK.DataLayer.Functions.InsertinBook(BookName, ListOf, Nothing, ConnString)
            End With
        Catch ex As Exception
            ' Uses the same logging and rethrow pattern as the other Insert overload.
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.Insert: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
    End Function
#End Region

#Region "Update"
    ''' <summary>
    ''' Rewrites an existing record using the system connection string. Unlike Insert, the list
    ''' starts with Num_Doc taken from Id, and Id is also passed on its own to UpdateinBook. An
    ''' object with an unset Id therefore does not point at a loaded record.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_ListaPreciosInfo) As Integer

        Try
            If EntityObject Is Nothing Then
                Throw New Exception("No recibí el parámetro de Estatus.")
            End If

            ' Llenar la lista de valores a guardar.
            With EntityObject
                Dim ListOf As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

                ' Num_Doc is tagged dtNumeric here, matching how GetEntityObject reads it back
                ' into Id.
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "Num_Doc", .Id, eBOOK.DataLayer.ModEnums.FieldType.dtNumeric))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveProveedor", .ClaveProveedor, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveArticulo", .ClaveArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "PrecioArticulo", .PrecioArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtNumeric))
                ' FechaCompra is the last field, so the list holds five entries, the same four as
                ' Insert plus Num_Doc.
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "FechaCompra", .FechaCompra, eBOOK.DataLayer.ModEnums.FieldType.dtFecha))

                ' Actualizar...
                Return eBOOK.DataLayer.Functions.UpdateinBook(BookName, ListOf, Nothing, EntityObject.Id, [GLOBAL].CONFIG.SystemConnectionString)
            End With

        Catch ex As Exception
            ' Update failures are logged and rethrown with the "CLS_ListaPreciosDAL.Update:"
            ' prefix.
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.Update: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
    End Function
    ''' <summary>
    ''' Same field list and key as the Update above, but UpdateinBook receives the caller's
    ''' ConnString.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_ListaPreciosInfo, ByVal ConnString As String) As Integer

        Try
            If EntityObject Is Nothing Then
                Throw New Exception("No recibí el parámetro de Estatus.")
            End If

            ' Llenar la lista de valores a guardar.
            With EntityObject
                Dim ListOf As New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues)

                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "Num_Doc", .Id, eBOOK.DataLayer.ModEnums.FieldType.dtNumeric))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveProveedor", .ClaveProveedor, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "ClaveArticulo", .ClaveArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtString))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "PrecioArticulo", .PrecioArticulo, eBOOK.DataLayer.ModEnums.FieldType.dtNumeric))
                ListOf.Add(New CoreFoundation.Common.DataLayer.CLS_FieldValues( _
                    "FechaCompra", .FechaCompra, eBOOK.DataLayer.ModEnums.FieldType.dtFecha))

                ' Actualizar...
                Return eBOOK.DataLayer.Functions.UpdateinBook(BookName, ListOf, Nothing, EntityObject.Id, ConnString)
            End With
        Catch ex As Exception
            ' Uses the same logging and rethrow pattern as the system-connection Update.
            Dim sMsg As String = String.Format("CLS_ListaPreciosDAL.Update: {0}", ex.Message)
            Console.WriteLine(sMsg)
            Throw New Exception(sMsg)
        End Try
    End Function
#End Region

End Class
End Namespace
