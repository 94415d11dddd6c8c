' Writes a purchase document (a header plus its detail lines) into a book-based store, and
' installs a database trigger. Update turns the entity into one list of header field values and
' one list per detail line, then hands both to UpdateinBook under the class's BookName and the
' entity Id. Replicate looks up the Id in the target book's header table and either updates that
' record or inserts a new one and renumbers it to the source Id.
' ExecuteScript_AfectaDocumento_INSERT drops and then recreates the AFECTADOCUMENTO_INSERT trigger
' through the system connection. Every method reports a failure by printing it and throwing a new
' Exception whose message is prefixed with the method name.
Option Strict On

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.BMR

Imports LORVAVEX.EVRERA.BusinessLayer.DataLayer
Imports LORVAVEX.EVRERA.GLOBAL

Imports LORVAVEX.EVRERA.DataAccess

Namespace DataLayer
Partial Public Class CLS_DocumentoGeneralDAL
#Region "UPDATE"
    ''' <summary>
    ''' Returns whatever UpdateinBook returns for this book and Id, and the record to change is
    ''' chosen by EntityObject.Id.
    ''' </summary>
    Public Function Update(ByVal EntityObject As CLS_DocumentoGeneralInfo, ByVal ConnString As String) As Integer
        Try

            ' A Nothing entity takes the Else branch, and the Catch below rewraps its exception,
            ' so the caller sees "CLS_DocumentoGeneralDAL.Update: No recibí el parámetro de
            ' Documento General."
            If EntityObject Is Nothing = False Then
                'Se va a modificar el registro
                Dim HeaderValues As List(Of CLS_FieldValues) = New List(Of CLS_FieldValues)
                ' Each header column name is passed exactly as written. Numeric, date and boolean
                ' properties are turned into text with CStr and tagged with a FieldType, while
                ' text properties use the two-argument constructor with no type.
                With EntityObject
                    HeaderValues.Add(New CLS_FieldValues("TipodeDocumento", CStr(.TipodeDocumento), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("ClaveProveedor", .ClaveProveedor))
                    HeaderValues.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor))
                    HeaderValues.Add(New CLS_FieldValues("ClaveDepartamen", .ClaveDepartamen))
                    HeaderValues.Add(New CLS_FieldValues("NombreDepartame", .NombreDepartame))
                    HeaderValues.Add(New CLS_FieldValues("Estatus", .Estatus))
                    HeaderValues.Add(New CLS_FieldValues("TipoDescuento", .TipoDescuento))
                    HeaderValues.Add(New CLS_FieldValues("Descuento", CStr(.Descuento), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("TotalSubTotal", CStr(.TotalSubTotal), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("TotalIVA", CStr(.TotalIVA), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("TotalDescuentos", CStr(.TotalDescuentos), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("TotalGeneral", CStr(.TotalGeneral), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("TipodeIVA", .TipodeIVA))
                    HeaderValues.Add(New CLS_FieldValues("Factura", .Factura))
                    HeaderValues.Add(New CLS_FieldValues("OrdendeCompra", .OrdendeCompra))
                    HeaderValues.Add(New CLS_FieldValues("Observaciones1", .Observaciones1))
                    HeaderValues.Add(New CLS_FieldValues("Observaciones2", .Observaciones2))
                    HeaderValues.Add(New CLS_FieldValues("Documento", CStr(.Documento), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("REF1", CStr(.REF1), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("REF2", CStr(.REF2), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    ' FechaDocumento, and FechaEntrega further down, are the only fields tagged
                    ' TypeDate, so their text comes from CStr on the property value.
                    HeaderValues.Add(New CLS_FieldValues("FechaDocumento", CStr(.FechaDocumento), eBOOK.DataLayer.ModEnums.FieldType.TypeDate))
                    HeaderValues.Add(New CLS_FieldValues("RetIVA", CStr(.RetIVA), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("RetISR", CStr(.RetISR), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("RetFlete", CStr(.RetFlete), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("RetIVAxArren", CStr(.RetIVAxArren), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("RetISRxArren", CStr(.RetISRxArren), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("GranTotal", CStr(.GranTotal), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("IEPS", CStr(.IEPS), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("Autorizada", .Autorizada))
                    HeaderValues.Add(New CLS_FieldValues("QuienAutoriza", .QuienAutoriza))
                    HeaderValues.Add(New CLS_FieldValues("ProcesadaOC", .ProcesadaOC))
                    HeaderValues.Add(New CLS_FieldValues("PorcTotalIVA", CStr(.PorcTotalIVA), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("TiempoEntrega", .TiempoEntrega))
                    HeaderValues.Add(New CLS_FieldValues("CondicionesPago", .CondicionesPago))
                    HeaderValues.Add(New CLS_FieldValues("FechaEntrega", CStr(.FechaEntrega), eBOOK.DataLayer.ModEnums.FieldType.TypeDate))
                    HeaderValues.Add(New CLS_FieldValues("Uso", .Uso))
                    HeaderValues.Add(New CLS_FieldValues("NumRequisicion", .NumRequisicion))
                    HeaderValues.Add(New CLS_FieldValues("NumReqCompra", .NumReqCompra))
                    HeaderValues.Add(New CLS_FieldValues("DoctoSD", CStr(.DoctoSD), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("DoctoRA", CStr(.DoctoRA), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("DoctoRC", CStr(.DoctoRC), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("DoctoOrigen", CStr(.DoctoOrigen), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                    HeaderValues.Add(New CLS_FieldValues("Prioridad", .Prioridad))
                    ' Definitiva is the only header field tagged TypeBoolean, and CStr renders it
                    ' as "True" or "False".
                    HeaderValues.Add(New CLS_FieldValues("Definitiva", CStr(.Definitiva), eBOOK.DataLayer.ModEnums.FieldType.TypeBoolean))
                    HeaderValues.Add(New CLS_FieldValues("FueFaltante", .FueFaltante))
                End With

                'create detail and assign
                Dim DetailValues As List(Of List(Of CLS_FieldValues)) = New List(Of List(Of CLS_FieldValues))
                Dim DetailFieldValues As List(Of CLS_FieldValues)
                ' Builds one independent field list per line, in the order of Detalle. An empty
                ' Detalle sends an empty DetailValues list, and a Nothing Detalle raises an error
                ' in For Each that the Catch rewraps.
                For Each _DocumentoGeneralDET As CLS_DocumentoGeneralDETInfo In EntityObject.Detalle
                    DetailFieldValues = New List(Of CLS_FieldValues)

                    With _DocumentoGeneralDET
                        ' Codigo, Descripcion and Notas go through CStr but carry no FieldType, so
                        ' they are sent as untyped text like the header's text fields.
                        DetailFieldValues.Add(New CLS_FieldValues("Codigo", CStr(.Codigo)))
                        DetailFieldValues.Add(New CLS_FieldValues("Descripcion", CStr(.Descripcion)))
                        DetailFieldValues.Add(New CLS_FieldValues("Cantidad", CStr(.Cantidad), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("PrecioUnitario", CStr(.PrecioUnitario), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("SubTotal", CStr(.SubTotal), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("REFDET1", CStr(.REFDET1), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("PorcIVA", CStr(.PorcIVA), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("PorcIEPS", CStr(.PorcIEPS), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("ValorIVA", CStr(.ValorIVA), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("ValorIEPS", CStr(.ValorIEPS), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("Notas", CStr(.Notas)))
                        DetailFieldValues.Add(New CLS_FieldValues("CantSurtir", CStr(.CantSurtir), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("Existencia", CStr(.Existencia), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("CantCompra", CStr(.CantCompra), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("Minimo", CStr(.Minimo), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("Maximo", CStr(.Maximo), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("CantSalidas", CStr(.CantSalidas), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("CantReqCompra", CStr(.CantReqCompra), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("DocSalida", CStr(.DocSalida), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("DocReqCompra", CStr(.DocReqCompra), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("DocReqAlmacen", CStr(.DocReqAlmacen), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("CantReqAlmacen", CStr(.CantReqAlmacen), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("CantAutCompra", CStr(.CantAutCompra), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("CantFaltante", CStr(.CantFaltante), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        DetailFieldValues.Add(New CLS_FieldValues("FolioProveedor", CStr(.FolioProveedor), eBOOK.DataLayer.ModEnums.FieldType.TypeNumeric))
                        ' Autorizado is the only detail field tagged TypeBoolean.
                        DetailFieldValues.Add(New CLS_FieldValues("Autorizado", CStr(.Autorizado), eBOOK.DataLayer.ModEnums.FieldType.TypeBoolean))
                    End With

                    ' The position of each list in DetailValues matches the position of its line
                    ' in Detalle.
                    DetailValues.Add(DetailFieldValues)
                Next

                Return eBOOK.DataLayer.Functions.UpdateinBook(CLS_DocumentoGeneralDAL.BookName, HeaderValues, DetailValues, EntityObject.Id, ConnString)
            Else
                Throw New Exception("No recibí el parámetro de Documento General.")
            End If
        Catch ex As Exception
            ' The new Exception keeps only the message text. The original exception's type and
            ' stack are not attached as InnerException.
            Dim msg As String = String.Format("CLS_DocumentoGeneralDAL.Update: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function
#End Region

#Region "Replicate"
    ''' <summary>
    ''' Always returns 0, because _ReturnValue is never reassigned, and the results of Update and
    ''' Insert are discarded.
    ''' </summary>
    Public Function Replicate(ByVal EntityObject As CLS_DocumentoGeneralInfo, ByVal ConnString As String) As Integer
        Dim _ReturnValue As Integer = 0
        Dim _Dt As DataTable
        Dim _Sql As String
        Try
            'Preguntar si existe el registro
            Dim _Tbl As String = eBOOK.DataLayer.Functions.GetHeaderTableName(CLS_DocumentoGeneralDAL.BookName, ConnString)
            ' The Id is formatted directly into the SQL text; for example, Id 120 produces "where
            ' num_doc = 120".
            _Sql = String.Format("Select * from {0} where num_doc = {1}", _Tbl, EntityObject.Id)
            _Dt = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(_Sql, ConnString)

            ' Both a Nothing result and zero rows fall through to the insert branch, so a failed
            ' lookup is treated as a missing record.
            If _Dt Is Nothing = False AndAlso _Dt.Rows.Count > 0 Then
                Me.Update(EntityObject, ConnString)
            Else
                ' The new document and its lines take the target book's next number, so the
                ' source Id is written over it for a later replication to find.
                Dim _NewId As Integer = Me.Insert(EntityObject, ConnString)
                ' Opens a data object on the same connection string, so the renumbering runs
                ' against the same database as the Insert.
                Dim _Target As New CLS_BaseDataObject With {.ConnectionString = ConnString}
                ' Renumbers the header table first and then the detail table, because both store
                ' the document number in num_doc.
                For Each _Table As String In {_Tbl, eBOOK.DataLayer.Functions.GetDetailTableName(CLS_DocumentoGeneralDAL.BookName, ConnString)}
                    ' The parameter names pair with the values by position. For example, if
                    ' EntityObject.Id is 120 and Insert returned 7, every row with num_doc 7 in
                    ' both tables gets num_doc 120.
                    _Target.ExecuteNonQuery(String.Format("Update {0} set num_doc = @Id where num_doc = @NewId", _Table), {"@Id", "@NewId"}, {EntityObject.Id, _NewId})
                Next
            End If
            Return _ReturnValue
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_DocumentoGeneralDAL.Replicate: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function
#End Region
    'AfectaDocumento
#Region "Crear el SCRIPT de AfectaDocumento"
    ''' <summary>
    ''' Takes no connection parameter and always works on CONFIG.SystemConnectionString.
    ''' </summary>
    Public Sub ExecuteScript_AfectaDocumento_INSERT()
        Try
            Dim _sql As String

            ' Dropping the trigger first means the resource script runs against a database with no
            ' trigger of that name, whether or not one was installed before.
            _sql = "IF  EXISTS (SELECT * FROM sys.triggers WHERE object_id = OBJECT_ID(N'[dbo].[AFECTADOCUMENTO_INSERT]')) DROP TRIGGER [dbo].[AFECTADOCUMENTO_INSERT]"
            LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(_sql, CONFIG.SystemConnectionString)
            ' The trigger body comes from the project resource AFECTADOCUMENTO_INSERT and is sent
            ' as a separate execution. If this step fails, the trigger stays dropped and the error
            ' is rethrown with the method name.
            _sql = My.Resources.AFECTADOCUMENTO_INSERT
            LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer.DataAccess.SQL.SQLDisconectedSchema.ExecuteNonQuery(_sql, CONFIG.SystemConnectionString)
        Catch ex As Exception
            Dim msg As String = String.Format("CLS_DocumentoGeneralDAL.ExecuteScript_AfectaDocumento_INSERT: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

    End Sub
#End Region

End Class
End Namespace
