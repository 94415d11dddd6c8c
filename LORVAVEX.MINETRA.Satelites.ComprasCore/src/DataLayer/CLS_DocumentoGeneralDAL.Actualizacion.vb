' Saves changes to one general document, made of a header and its detail rows, by turning the
' entity into lists of name, value and type triples and handing them to Functions.UpdateinBook.
' Update first builds the header list from the document's own properties, then builds one list per
' entry of Detalle in the order they are enumerated, and passes both lists together with the
' document's Id, the class member BookName and CONFIG.SystemConnectionString. The integer that
' UpdateinBook returns is returned unchanged. Any failure, including a missing document, is
' rewrapped with the method name as a prefix, printed to the console and thrown again.
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Utilities

Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports LORVAVEX.PROCNASA.GLOBAL

'Entidades Satelites
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects

Namespace DataLayer



    Partial Public Class CLS_DocumentoGeneralDAL

        ''' <summary>
        ''' Returns UpdateinBook's result as is; this method adds no meaning of its own to that
        ''' integer. A Nothing argument never reaches the book and ends as an exception.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CLS_DocumentoGeneralInfo) As Integer
            ' Campos holds the fields of the detail row currently being built; a fresh list is
            ' assigned for each row.
            Dim Campos As List(Of CLS_FieldValues)
            ' Tablas collects one field list per detail row, and this outer list is the second
            ' argument passed to UpdateinBook.
            Dim Tablas As List(Of List(Of CLS_FieldValues))
            ' FHMaster holds the header fields of the document.
            Dim FHMaster As List(Of CLS_FieldValues)

            ' EntityInfo is the loop variable of the For Each over Detalle and only exists to
            ' receive each row.
            Dim EntityInfo As CLS_DocumentoGeneralDETInfo

            ' sMessage is only used in the Catch block, to build the rewrapped error text.
            Dim sMessage As String

            Try
                ' When EntityObject is Nothing, control goes to the Throw in the Else branch,
                ' which the Catch below rewraps, so callers see the message prefixed with
                ' "CLS_DocumentoGeneralDAL.Update: ".
                If EntityObject IsNot Nothing Then
                    ' The outer With stays in scope down to the Return, which is what lets .Id be
                    ' read there.
                    With EntityObject

                        FHMaster = New List(Of CLS_FieldValues)


                        With EntityObject

                            ' Each CLS_FieldValues pairs a field name string with the property
                            ' value and a FieldType; the string, not the property name, is what
                            ' gets passed, so renaming a property leaves the stored field
                            ' unchanged, while editing the string changes the field it targets.
                            FHMaster.Add(New CLS_FieldValues("TipodeDocumento", .TipodeDocumento, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("ClaveProveedor", .ClaveProveedor, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("ClaveDepartamen", .ClaveDepartamen, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("NombreDepartame", .NombreDepartame, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("Estatus", .Estatus, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("TipoDescuento", .TipoDescuento, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("Descuento", .Descuento, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("TotalSubTotal", .TotalSubTotal, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("TotalIVA", .TotalIVA, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("TotalDescuentos", .TotalDescuentos, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("TotalGeneral", .TotalGeneral, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("TipodeIVA", .TipodeIVA, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("Factura", .Factura, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("OrdendeCompra", .OrdendeCompra, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("Observaciones1", .Observaciones1, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("Observaciones2", .Observaciones2, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("Documento", .Documento, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("REF1", .REF1, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("REF2", .REF2, FieldType.AsNumber))
                            ' FechaDocumento and FechaEntrega are the only header fields tagged
                            ' AsDate.
                            FHMaster.Add(New CLS_FieldValues("FechaDocumento", .FechaDocumento, FieldType.AsDate))
                            FHMaster.Add(New CLS_FieldValues("RetIVA", .RetIVA, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("RetISR", .RetISR, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("RetFlete", .RetFlete, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("RetIVAxArren", .RetIVAxArren, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("RetISRxArren", .RetISRxArren, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("GranTotal", .GranTotal, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("IEPS", .IEPS, FieldType.AsNumber))
                            ' Autorizada, QuienAutoriza and ProcesadaOC are passed as text,
                            ' whereas Definitiva below is tagged AsBoolean; the FieldType is set
                            ' by hand for each field and is never inferred from the property.
                            FHMaster.Add(New CLS_FieldValues("Autorizada", .Autorizada, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("QuienAutoriza", .QuienAutoriza, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("ProcesadaOC", .ProcesadaOC, FieldType.AsText))

                            FHMaster.Add(New CLS_FieldValues("PorcTotalIVA", .PorcTotalIVA, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("TiempoEntrega", .TiempoEntrega, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("CondicionesPago", .CondicionesPago, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("FechaEntrega", .FechaEntrega, FieldType.AsDate))
                            FHMaster.Add(New CLS_FieldValues("Uso", .Uso, FieldType.AsText))

                            FHMaster.Add(New CLS_FieldValues("NumRequisicion", .NumRequisicion, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("NumReqCompra", .NumReqCompra, FieldType.AsText))
                            FHMaster.Add(New CLS_FieldValues("DoctoSD", .DoctoSD, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("DoctoRA", .DoctoRA, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("DoctoRC", .DoctoRC, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("DoctoOrigen", .DoctoOrigen, FieldType.AsNumber))
                            FHMaster.Add(New CLS_FieldValues("Prioridad", .Prioridad, FieldType.AsText))
                            ' Definitiva is the only header field passed as AsBoolean.
                            FHMaster.Add(New CLS_FieldValues("Definitiva", .Definitiva, FieldType.AsBoolean))
                            FHMaster.Add(New CLS_FieldValues("FueFaltante", .FueFaltante, FieldType.AsText))

                        End With


                        ' An empty Detalle leaves Tablas empty, and that empty list is still
                        ' passed on. A Detalle that is Nothing makes the For Each throw, and the
                        ' Catch rewraps that error like any other.
                        Tablas = New List(Of List(Of CLS_FieldValues))

                        For Each EntityInfo In EntityObject.Detalle
                            ' Creating a new list here is what keeps rows apart; reusing a single
                            ' list would add the same object to Tablas again and again, so every
                            ' entry would end up showing the last row's values.
                            Campos = New List(Of CLS_FieldValues)

                            With EntityInfo
                                ' The detail field names and types are written out in the same
                                ' manual way as the header; Codigo, Descripcion and Notas are the
                                ' only text fields in a row.
                                Campos.Add(New CLS_FieldValues("Codigo", .Codigo, FieldType.AsText))
                                Campos.Add(New CLS_FieldValues("Descripcion", .Descripcion, FieldType.AsText))
                                Campos.Add(New CLS_FieldValues("Cantidad", .Cantidad, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("PrecioUnitario", .PrecioUnitario, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("SubTotal", .SubTotal, FieldType.AsNumber))

                                Campos.Add(New CLS_FieldValues("REFDET1", .REFDET1, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("PorcIVA", .PorcIVA, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("PorcIEPS", .PorcIEPS, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("ValorIVA", .ValorIVA, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("ValorIEPS", .ValorIEPS, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("Notas", .Notas, FieldType.AsText))
                                Campos.Add(New CLS_FieldValues("CantSurtir", .CantSurtir, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("Existencia", .Existencia, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("CantCompra", .CantCompra, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("Minimo", .Minimo, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("Maximo", .Maximo, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("CantSalidas", .CantSalidas, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("CantReqCompra", .CantReqCompra, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("DocSalida", .DocSalida, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("DocReqCompra", .DocReqCompra, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("DocReqAlmacen", .DocReqAlmacen, FieldType.AsNumber))

                                Campos.Add(New CLS_FieldValues("CantReqAlmacen", .CantReqAlmacen, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("CantAutCompra", .CantAutCompra, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("CantFaltante", .CantFaltante, FieldType.AsNumber))
                                Campos.Add(New CLS_FieldValues("FolioProveedor", .FolioProveedor, FieldType.AsNumber))
                                ' Autorizado is the only boolean field in a detail row.
                                Campos.Add(New CLS_FieldValues("Autorizado", .Autorizado, FieldType.AsBoolean))
                            End With

                            ' Rows are added in Detalle's enumeration order, so the first item
                            ' becomes Tablas(0), the second Tablas(1), and so on.
                            Tablas.Add(Campos)
                        Next

                        ' BookName identifies the target book, and .Id comes from the outer With
                        ' on EntityObject; the Return runs inside the Try, so an exception raised
                        ' by UpdateinBook is also rewrapped.
                        Return Functions.UpdateinBook(BookName, FHMaster, Tablas, .Id, CONFIG.SystemConnectionString)

                    End With

                Else
                    Throw New Exception("No recibí el parámetro de Documento General.")

                End If

            Catch ex As Exception
                ' Only ex.Message survives: the new Exception has no inner exception, so the
                ' original type and stack trace are dropped. If a caller wraps the same way, the
                ' prefixes stack up, as in "Outer: CLS_DocumentoGeneralDAL.Update: ...".
                sMessage = String.Format("CLS_DocumentoGeneralDAL.Update: {0}", ex.Message)
                ' The message is written to the console before being thrown again, so it appears
                ' even when a caller swallows the exception.
                Console.WriteLine(sMessage)
                Throw New Exception(sMessage)
            End Try

        End Function

    End Class


End Namespace
