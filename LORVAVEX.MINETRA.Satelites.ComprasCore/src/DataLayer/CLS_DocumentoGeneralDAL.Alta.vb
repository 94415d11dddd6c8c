' Inserts one general document, made of a header and its detail lines, into the book through the
' shared Functions.InsertinBook routine. Insert turns the entity's header properties into a list
' of entries, each holding a column name, a text value and a FieldType tag. It then builds one
' such list for each line of the Detalle collection. Both lists, the class's BookName and the
' system connection string from CONFIG are passed to InsertinBook, and its integer result is
' returned. Every value is passed as a string, so the FieldType tag is what tells InsertinBook how
' to treat it. Any failure, including a missing entity, reaches the caller as one exception whose
' message is prefixed with the class and method name.
Imports Evrera.Minetra.Classes
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Imports LORVAVEX.MINETRA.CoreFoundation.Exception
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.GLOBAL

Namespace DataLayer

    Partial Public Class CLS_DocumentoGeneralDAL
        ' Éstas son variables de Clase para tener información estática del Libro.

#Region "Métodos: Abstracción de Base de Datos"


        ''' <summary>
        ''' Crea un registro en el Libro de Documentos Generales.
        ''' </summary>
        ''' <param name="EntityObject">Instancia de datos con el valor "bindeable" obtenido en la llamada Select de este libro.</param>
        ''' <returns>El número de renglones insertados.</returns>
        Public Function Insert(ByVal EntityObject As EntityObjects.CLS_DocumentoGeneralInfo) As Integer
            ' The Try also covers the null check, so the exception thrown below for a missing
            ' entity is caught by the Catch at the end and wrapped again.
            Try
                ' A Nothing entity goes straight to the Else branch, where nothing is built and
                ' InsertinBook is not called.
                If Not EntityObject Is Nothing Then

                    Dim Book As CLS_DocumentoGeneralInfo = EntityObject
                    '----------------------------------------------------------------------------------------------------
                    ' Crea una instancia de los datos a insertar.
                    Dim FieldsValues As New List(Of CLS_FieldValues)
                    ' Numeric, date and boolean properties are converted with CStr, so
                    ' InsertinBook receives whatever text CStr yields for them. Text properties
                    ' are passed as they are.
                    With EntityObject
                        ' Each entry carries its own column name as a string literal, so renaming
                        ' a property on the entity does not change the column it is written to.
                        FieldsValues.Add(New CLS_FieldValues("TipodeDocumento", CStr(.TipodeDocumento), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("ClaveProveedor", .ClaveProveedor, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("NombreProveedor", .NombreProveedor, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("ClaveDepartamen", .ClaveDepartamen, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("NombreDepartame", .NombreDepartame, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("Estatus", .Estatus, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("TipoDescuento", .TipoDescuento, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("Descuento", CStr(.Descuento), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("TotalSubTotal", CStr(.TotalSubTotal), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("TotalIVA", CStr(.TotalIVA), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("TotalDescuentos", CStr(.TotalDescuentos), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("TotalGeneral", CStr(.TotalGeneral), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("TipodeIVA", .TipodeIVA, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("Factura", .Factura, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("OrdendeCompra", .OrdendeCompra, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("Observaciones1", .Observaciones1, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("Observaciones2", .Observaciones2, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("Documento", CStr(.Documento), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("REF1", CStr(.REF1), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("REF2", CStr(.REF2), ModEnums.FieldType.tNumeric))
                        ' FechaDocumento and FechaEntrega are the only header columns tagged as
                        ' dates. Their text comes from CStr, so InsertinBook has to interpret that
                        ' form.
                        FieldsValues.Add(New CLS_FieldValues("FechaDocumento", CStr(.FechaDocumento), ModEnums.FieldType.tDate))
                        FieldsValues.Add(New CLS_FieldValues("RetIVA", CStr(.RetIVA), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("RetISR", CStr(.RetISR), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("RetFlete", CStr(.RetFlete), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("RetIVAxArren", CStr(.RetIVAxArren), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("RetISRxArren", CStr(.RetISRxArren), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("GranTotal", CStr(.GranTotal), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("IEPS", CStr(.IEPS), ModEnums.FieldType.tNumeric))
                        ' Autorizada, QuienAutoriza and ProcesadaOC are tagged as text. The only
                        ' header column tagged as boolean is Definitiva at the end.
                        FieldsValues.Add(New CLS_FieldValues("Autorizada", .Autorizada, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("QuienAutoriza", .QuienAutoriza, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("ProcesadaOC", .ProcesadaOC, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("PorcTotalIVA", CStr(.PorcTotalIVA), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("TiempoEntrega", .TiempoEntrega, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("CondicionesPago", .CondicionesPago, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("FechaEntrega", CStr(.FechaEntrega), ModEnums.FieldType.tDate))
                        FieldsValues.Add(New CLS_FieldValues("Uso", .Uso, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("NumRequisicion", .NumRequisicion, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("NumReqCompra", .NumReqCompra, ModEnums.FieldType.tText))
                        FieldsValues.Add(New CLS_FieldValues("DoctoSD", CStr(.DoctoSD), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("DoctoRA", CStr(.DoctoRA), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("DoctoRC", CStr(.DoctoRC), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("DoctoOrigen", CStr(.DoctoOrigen), ModEnums.FieldType.tNumeric))
                        FieldsValues.Add(New CLS_FieldValues("Prioridad", .Prioridad, ModEnums.FieldType.tText))
                        ' Definitiva is converted with CStr and tagged tBoolean, so InsertinBook
                        ' receives the flag in text form rather than as a Boolean.
                        FieldsValues.Add(New CLS_FieldValues("Definitiva", CStr(.Definitiva), ModEnums.FieldType.tBoolean))
                    End With

                    ' The outer list holds one inner list per detail line, in the order Detalle
                    ' enumerates them. An empty Detalle leaves this list empty, and the header is
                    ' still passed to InsertinBook with no rows.
                    Dim RowsFieldsValues As New List(Of List(Of CLS_FieldValues))
                    ' If Detalle is Nothing, the For Each throws, and the error reaches the caller
                    ' through the Catch below with the method prefix added.
                    For Each ln As CLS_DocumentoGeneralDETInfo In EntityObject.Detalle
                        ' A new list is made for each line so that every row keeps its own values.
                        ' Reusing a single list would make all rows share the same entries.
                        Dim RowFieldsValues As New List(Of CLS_FieldValues)
                        With ln
                            ' Codigo, Descripcion and Notas are the only detail columns tagged as
                            ' text. Autorizado is tagged as boolean, and every other detail column
                            ' is numeric.
                            RowFieldsValues.Add(New CLS_FieldValues("Codigo", .Codigo, ModEnums.FieldType.tText))
                            RowFieldsValues.Add(New CLS_FieldValues("Descripcion", .Descripcion, ModEnums.FieldType.tText))
                            RowFieldsValues.Add(New CLS_FieldValues("Cantidad", CStr(.Cantidad), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("PrecioUnitario", CStr(.PrecioUnitario), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("SubTotal", CStr(.SubTotal), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("REFDET1", CStr(.REFDET1), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("PorcIVA", CStr(.PorcIVA), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("PorcIEPS", CStr(.PorcIEPS), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("ValorIVA", CStr(.ValorIVA), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("ValorIEPS", CStr(.ValorIEPS), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("Notas", .Notas, ModEnums.FieldType.tText))
                            RowFieldsValues.Add(New CLS_FieldValues("CantSurtir", CStr(.CantSurtir), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("Existencia", CStr(.Existencia), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("CantCompra", CStr(.CantCompra), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("Minimo", CStr(.Minimo), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("Maximo", CStr(.Maximo), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("CantSalidas", CStr(.CantSalidas), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("CantReqCompra", CStr(.CantReqCompra), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("DocSalida", CStr(.DocSalida), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("DocReqCompra", CStr(.DocReqCompra), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("DocReqAlmacen", CStr(.DocReqAlmacen), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("CantReqAlmacen", CStr(.CantReqAlmacen), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("CantAutCompra", CStr(.CantAutCompra), ModEnums.FieldType.tNumeric))
                            RowFieldsValues.Add(New CLS_FieldValues("CantFaltante", CStr(.CantFaltante), ModEnums.FieldType.tNumeric))
                            ' FolioProveedor is converted with CStr and tagged as numeric, like
                            ' the quantity and document-reference columns around it.
                            RowFieldsValues.Add(New CLS_FieldValues("FolioProveedor", CStr(.FolioProveedor), ModEnums.FieldType.tNumeric))
                            ' Autorizado is the only detail column tagged as boolean, matching
                            ' Definitiva in the header.
                            RowFieldsValues.Add(New CLS_FieldValues("Autorizado", CStr(.Autorizado), ModEnums.FieldType.tBoolean))
                        End With
                        ' The row is added only after all of its columns are filled, so each inner
                        ' list passed to InsertinBook is complete.
                        RowsFieldsValues.Add(RowFieldsValues)
                    Next
                    '----------------------------------------------------------------------------------------------------


                    Return Functions.InsertinBook(BookName, FieldsValues, RowsFieldsValues, CONFIG.SystemConnectionString)
                Else
                    ' This is thrown inside the Try, so the caller receives the text with the
                    ' Catch's prefix, for example "CLS_DocumentoGeneralDAL.Insert: No recibí el
                    ' parámetro de Documento General."
                    Throw New Exception("No recibí el parámetro de Documento General.")
                End If

            Catch ex As Exception
                ' Every failure gets the same prefix, whether it comes from the null check, from
                ' building the lists or from InsertinBook.
                Dim msgErr As String = String.Format("CLS_DocumentoGeneralDAL.Insert: {0}", ex.Message)
                ' The prefixed message is written to the console before the exception is rethrown,
                ' so it appears there even if the caller handles the exception later.
                Console.WriteLine(msgErr)
                ' The new exception carries only the prefixed message text, so callers that check
                ' the exception type always see a plain Exception, whatever the original type was.
                Throw New Exception(msgErr)
            End Try

        End Function

#End Region

    End Class

End Namespace
