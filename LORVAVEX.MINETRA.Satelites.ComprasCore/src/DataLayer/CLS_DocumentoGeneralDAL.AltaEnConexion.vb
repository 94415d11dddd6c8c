' Inserts one general document into a book-style store by converting the entity into lists of
' field name, value and type triples. One flat list describes the header fields and another holds
' one list per detail line. Both go, with the class's BookName and the caller's connection string,
' to Functions.InsertinBook, and its Integer result is returned unchanged. Any failure is written
' to the console and rethrown as a plain Exception whose message names this method.
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace DataLayer
    Partial Public Class CLS_DocumentoGeneralDAL


#Region "Constants and Variables"

#End Region

#Region "Manage Records"

#Region "Insert Transaction"
        ''' <summary>
        ''' Requires a non-null EntityObject whose Detalle collection can be enumerated. If Detalle
        ''' is Nothing, the For Each raises a NullReferenceException, which the Catch rewraps. An
        ''' empty Detalle sends an empty detail list, so only the header values are passed on.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CLS_DocumentoGeneralInfo, _
                               ByVal ConnString As String) As Integer
            ' Every exception in this block reaches the Catch below, including the one thrown on
            ' purpose for a null argument. Callers therefore only ever receive System.Exception,
            ' never the original type.
            Try
                If Not EntityObject Is Nothing Then
                    With EntityObject
                        ' Header triples are added in a fixed order of 45 entries. Each pairs a
                        ' field name with the entity's property value and a FieldType tag that
                        ' tells InsertinBook how to treat the value.
                        Dim Values As New List(Of CLS_FieldValues)
                        With EntityObject
                            ' The name strings must match the book's field names exactly,
                            ' including shortened forms such as "ClaveDepartamen" and
                            ' "NombreDepartame", so do not correct their spelling.
                            Values.Add(New CLS_FieldValues("TipodeDocumento", .TipodeDocumento, FieldType.Int))
                            Values.Add(New CLS_FieldValues("ClaveProveedor", .ClaveProveedor, FieldType.String))
                            Values.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, FieldType.String))
                            Values.Add(New CLS_FieldValues("ClaveDepartamen", .ClaveDepartamen, FieldType.String))
                            Values.Add(New CLS_FieldValues("NombreDepartame", .NombreDepartame, FieldType.String))
                            Values.Add(New CLS_FieldValues("Estatus", .Estatus, FieldType.String))
                            Values.Add(New CLS_FieldValues("TipoDescuento", .TipoDescuento, FieldType.String))
                            Values.Add(New CLS_FieldValues("Descuento", .Descuento, FieldType.Int))
                            ' The monetary totals here and below are tagged FieldType.Int, not a
                            ' decimal type; keep the tag consistent with how the book stores them.
                            Values.Add(New CLS_FieldValues("TotalSubTotal", .TotalSubTotal, FieldType.Int))
                            Values.Add(New CLS_FieldValues("TotalIVA", .TotalIVA, FieldType.Int))
                            Values.Add(New CLS_FieldValues("TotalDescuentos", .TotalDescuentos, FieldType.Int))
                            Values.Add(New CLS_FieldValues("TotalGeneral", .TotalGeneral, FieldType.Int))
                            Values.Add(New CLS_FieldValues("TipodeIVA", .TipodeIVA, FieldType.String))
                            Values.Add(New CLS_FieldValues("Factura", .Factura, FieldType.String))
                            Values.Add(New CLS_FieldValues("OrdendeCompra", .OrdendeCompra, FieldType.String))
                            Values.Add(New CLS_FieldValues("Observaciones1", .Observaciones1, FieldType.String))
                            Values.Add(New CLS_FieldValues("Observaciones2", .Observaciones2, FieldType.String))
                            Values.Add(New CLS_FieldValues("Documento", .Documento, FieldType.Int))
                            Values.Add(New CLS_FieldValues("REF1", .REF1, FieldType.Int))
                            Values.Add(New CLS_FieldValues("REF2", .REF2, FieldType.Int))
                            ' Dates are passed with FieldType.Text, here and for FechaEntrega
                            ' further down, so any formatting is left to the property value and
                            ' InsertinBook.
                            Values.Add(New CLS_FieldValues("FechaDocumento", .FechaDocumento, FieldType.Text))
                            Values.Add(New CLS_FieldValues("RetIVA", .RetIVA, FieldType.Int))
                            Values.Add(New CLS_FieldValues("RetISR", .RetISR, FieldType.Int))
                            Values.Add(New CLS_FieldValues("RetFlete", .RetFlete, FieldType.Int))
                            Values.Add(New CLS_FieldValues("RetIVAxArren", .RetIVAxArren, FieldType.Int))
                            Values.Add(New CLS_FieldValues("RetISRxArren", .RetISRxArren, FieldType.Int))
                            Values.Add(New CLS_FieldValues("GranTotal", .GranTotal, FieldType.Int))
                            Values.Add(New CLS_FieldValues("IEPS", .IEPS, FieldType.Int))
                            Values.Add(New CLS_FieldValues("Autorizada", .Autorizada, FieldType.String))
                            Values.Add(New CLS_FieldValues("QuienAutoriza", .QuienAutoriza, FieldType.String))
                            Values.Add(New CLS_FieldValues("ProcesadaOC", .ProcesadaOC, FieldType.String))
                            Values.Add(New CLS_FieldValues("PorcTotalIVA", .PorcTotalIVA, FieldType.Int))
                            Values.Add(New CLS_FieldValues("TiempoEntrega", .TiempoEntrega, FieldType.String))
                            Values.Add(New CLS_FieldValues("CondicionesPago", .CondicionesPago, FieldType.String))
                            Values.Add(New CLS_FieldValues("FechaEntrega", .FechaEntrega, FieldType.Text))
                            Values.Add(New CLS_FieldValues("Uso", .Uso, FieldType.String))
                            Values.Add(New CLS_FieldValues("NumRequisicion", .NumRequisicion, FieldType.String))
                            Values.Add(New CLS_FieldValues("NumReqCompra", .NumReqCompra, FieldType.String))
                            Values.Add(New CLS_FieldValues("DoctoSD", .DoctoSD, FieldType.Int))
                            Values.Add(New CLS_FieldValues("DoctoRA", .DoctoRA, FieldType.Int))
                            Values.Add(New CLS_FieldValues("DoctoRC", .DoctoRC, FieldType.Int))
                            Values.Add(New CLS_FieldValues("DoctoOrigen", .DoctoOrigen, FieldType.Int))
                            Values.Add(New CLS_FieldValues("Prioridad", .Prioridad, FieldType.String))
                            ' Definitiva is the only header value tagged FieldType.Boolean.
                            Values.Add(New CLS_FieldValues("Definitiva", .Definitiva, FieldType.Boolean))
                            Values.Add(New CLS_FieldValues("FueFaltante", .FueFaltante, FieldType.String))
                        End With
                        ' The outer list keeps detail lines in the order Detalle enumerates them,
                        ' so the i-th inner list describes the i-th detail item.
                        Dim DetailObject As New List(Of List(Of CLS_FieldValues))
                        For Each Detail As CLS_DocumentoGeneralDETInfo In EntityObject.Detalle
                            ' A new list is created on each pass so that the detail rows never
                            ' share one list instance.
                            Dim DetailValues As New List(Of CLS_FieldValues)
                            With Detail
                                ' Each detail row carries the same 26 field names in the same
                                ' order, which keeps all rows uniform for InsertinBook.
                                DetailValues.Add(New CLS_FieldValues("Codigo", .Codigo, FieldType.String))
                                DetailValues.Add(New CLS_FieldValues("Descripcion", .Descripcion, FieldType.String))
                                DetailValues.Add(New CLS_FieldValues("Cantidad", .Cantidad, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("PrecioUnitario", .PrecioUnitario, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("SubTotal", .SubTotal, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("REFDET1", .REFDET1, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("PorcIVA", .PorcIVA, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("PorcIEPS", .PorcIEPS, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("ValorIVA", .ValorIVA, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("ValorIEPS", .ValorIEPS, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("Notas", .Notas, FieldType.String))
                                DetailValues.Add(New CLS_FieldValues("CantSurtir", .CantSurtir, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("Existencia", .Existencia, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("CantCompra", .CantCompra, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("Minimo", .Minimo, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("Maximo", .Maximo, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("CantSalidas", .CantSalidas, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("CantReqCompra", .CantReqCompra, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("DocSalida", .DocSalida, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("DocReqCompra", .DocReqCompra, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("DocReqAlmacen", .DocReqAlmacen, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("CantReqAlmacen", .CantReqAlmacen, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("CantAutCompra", .CantAutCompra, FieldType.Int))
                                DetailValues.Add(New CLS_FieldValues("CantFaltante", .CantFaltante, FieldType.Int))
                                ' FolioProveedor is sent as FieldType.Int per line, while the
                                ' header's ClaveProveedor is sent as a String.
                                DetailValues.Add(New CLS_FieldValues("FolioProveedor", .FolioProveedor, FieldType.Int))
                                ' Autorizado is the only Boolean among the detail fields.
                                DetailValues.Add(New CLS_FieldValues("Autorizado", .Autorizado, FieldType.Boolean))
                            End With
                            DetailObject.Add(DetailValues)
                        Next
                        ' A single call receives header and detail lists together, so the whole
                        ' document is written through one InsertinBook invocation; its return
                        ' value is passed straight to the caller.
                        Return Functions.InsertinBook(BookName, Values, DetailObject, ConnString)
                    End With
                Else
                    ' A missing entity is reported by throwing here, so the caller gets
                    ' "CLS_DocumentoGeneralDAL.Insert: No recibí el parámetro de Documento
                    ' General." after the Catch adds its prefix.
                    Throw New Exception("No recibí el parámetro de Documento General.")
                End If
            Catch ex As Exception
                ' The method name is prefixed to the original message. For example, a database
                ' error "Timeout" becomes "CLS_DocumentoGeneralDAL.Insert: Timeout".
                Dim Message As String = String.Format("CLS_DocumentoGeneralDAL.Insert: {0}", ex.Message)
                ' The message is written to standard output before rethrowing, so it appears even
                ' if the caller swallows the exception.
                Console.WriteLine(Message)
                ' The new Exception carries only the message text; the original exception is not
                ' set as InnerException, so its stack trace and type are not available upstream.
                Throw New Exception(Message)
            End Try
        End Function
#End Region

#End Region

    End Class
End Namespace
