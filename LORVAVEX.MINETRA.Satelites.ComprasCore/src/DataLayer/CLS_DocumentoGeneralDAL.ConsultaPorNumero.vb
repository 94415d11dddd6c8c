' Loads one purchasing document by its number from two tables, a header table and a detail table,
' whose names are looked up from BookName through the system connection string. The header query
' fills the scalar fields of a CLS_DocumentoGeneralInfo from the first matching row. The detail
' query then turns each matching line into a CLS_DocumentoGeneralDETInfo and appends it to that
' object's Detalle list. A database NULL becomes 0, an empty string, False or the current time,
' depending on the field. Any failure is logged to the console and rethrown as a new exception.
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects

Namespace DataLayer
Partial Public Class CLS_DocumentoGeneralDAL

    ''' <summary>
    ''' Returns a populated header plus its lines. When no header row matches, it still returns a
    ''' new, unfilled CLS_DocumentoGeneralInfo instead of Nothing, and the detail lookup still runs.
    ''' </summary>
    Public Function GetEntityObject(ByVal Num_Doc As Integer) As CLS_DocumentoGeneralInfo

        Try

            ' Both table names depend on BookName, so the same method serves whichever book this
            ' DAL instance is set to. Both names must resolve before either query is built.
            Dim EntityName As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName, EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            Dim DetailTable As String = CoreFoundation.eBOOK.DataLayer.Functions.GetDetailTableName(BookName, EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            Dim _table As DataTable
            Dim _sql As String
            Dim _entityobject As CLS_DocumentoGeneralInfo
            ' Num_Doc is an Integer, so it is formatted into the SQL text as a plain number. For
            ' example, 15 gives "Select * from <header> where num_doc = 15".
            _sql = String.Format("Select * from {0} where num_doc = {1}", EntityName, Num_Doc)
            ' The same connection string serves the name lookups and both data queries.
            _table = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(_sql, EVRERA.GLOBAL.CONFIG.SystemConnectionString)
            ' The object is created before the row check, so an empty result still yields an
            ' instance carrying only the constructor's defaults.
            _entityobject = New CLS_DocumentoGeneralInfo()

            ' Only Rows(0) is read. If several header rows share the number, the rest are ignored.
            If (Not _table Is Nothing AndAlso _table.Rows.Count > 0) Then
                ' Each field uses the same IIf pattern. IIf evaluates both branches and returns
                ' Object, and the result is converted to the property's type on assignment. For
                ' this reason the column must exist in the result even when its value is NULL.
                _entityobject.Id = IIf(IsDBNull(_table.Rows(0)("num_doc")), 0, _table.Rows(0)("num_doc"))
                _entityobject.TipodeDocumento = IIf(IsDBNull(_table.Rows(0)("TipodeDocumento")), 0, _table.Rows(0)("TipodeDocumento"))
                _entityobject.ClaveProveedor = IIf(IsDBNull(_table.Rows(0)("ClaveProveedor")), "", _table.Rows(0)("ClaveProveedor"))
                _entityobject.NombreProveedor = IIf(IsDBNull(_table.Rows(0)("NombreProveedor")), "", _table.Rows(0)("NombreProveedor"))
                _entityobject.ClaveDepartamen = IIf(IsDBNull(_table.Rows(0)("ClaveDepartamen")), "", _table.Rows(0)("ClaveDepartamen"))
                _entityobject.NombreDepartame = IIf(IsDBNull(_table.Rows(0)("NombreDepartame")), "", _table.Rows(0)("NombreDepartame"))
                _entityobject.Estatus = IIf(IsDBNull(_table.Rows(0)("Estatus")), "", _table.Rows(0)("Estatus"))
                _entityobject.TipoDescuento = IIf(IsDBNull(_table.Rows(0)("TipoDescuento")), "", _table.Rows(0)("TipoDescuento"))
                _entityobject.Descuento = IIf(IsDBNull(_table.Rows(0)("Descuento")), 0, _table.Rows(0)("Descuento"))
                _entityobject.TotalSubTotal = IIf(IsDBNull(_table.Rows(0)("TotalSubTotal")), 0, _table.Rows(0)("TotalSubTotal"))
                _entityobject.TotalIVA = IIf(IsDBNull(_table.Rows(0)("TotalIVA")), 0, _table.Rows(0)("TotalIVA"))
                _entityobject.TotalDescuentos = IIf(IsDBNull(_table.Rows(0)("TotalDescuentos")), 0, _table.Rows(0)("TotalDescuentos"))
                _entityobject.TotalGeneral = IIf(IsDBNull(_table.Rows(0)("TotalGeneral")), 0, _table.Rows(0)("TotalGeneral"))
                _entityobject.TipodeIVA = IIf(IsDBNull(_table.Rows(0)("TipodeIVA")), "", _table.Rows(0)("TipodeIVA"))
                _entityobject.Factura = IIf(IsDBNull(_table.Rows(0)("Factura")), "", _table.Rows(0)("Factura"))
                _entityobject.OrdendeCompra = IIf(IsDBNull(_table.Rows(0)("OrdendeCompra")), "", _table.Rows(0)("OrdendeCompra"))
                _entityobject.Observaciones1 = IIf(IsDBNull(_table.Rows(0)("Observaciones1")), "", _table.Rows(0)("Observaciones1"))
                _entityobject.Observaciones2 = IIf(IsDBNull(_table.Rows(0)("Observaciones2")), "", _table.Rows(0)("Observaciones2"))
                _entityobject.Documento = IIf(IsDBNull(_table.Rows(0)("Documento")), 0, _table.Rows(0)("Documento"))
                _entityobject.REF1 = IIf(IsDBNull(_table.Rows(0)("REF1")), 0, _table.Rows(0)("REF1"))
                _entityobject.REF2 = IIf(IsDBNull(_table.Rows(0)("REF2")), 0, _table.Rows(0)("REF2"))
                ' A NULL document date becomes the time of loading, not a fixed empty date. Two
                ' loads of the same record can therefore show different dates.
                _entityobject.FechaDocumento = IIf(IsDBNull(_table.Rows(0)("FechaDocumento")), Now, _table.Rows(0)("FechaDocumento"))
                _entityobject.RetIVA = IIf(IsDBNull(_table.Rows(0)("RetIVA")), 0, _table.Rows(0)("RetIVA"))
                _entityobject.RetISR = IIf(IsDBNull(_table.Rows(0)("RetISR")), 0, _table.Rows(0)("RetISR"))
                _entityobject.RetFlete = IIf(IsDBNull(_table.Rows(0)("RetFlete")), 0, _table.Rows(0)("RetFlete"))
                _entityobject.RetIVAxArren = IIf(IsDBNull(_table.Rows(0)("RetIVAxArren")), 0, _table.Rows(0)("RetIVAxArren"))
                _entityobject.RetISRxArren = IIf(IsDBNull(_table.Rows(0)("RetISRxArren")), 0, _table.Rows(0)("RetISRxArren"))
                _entityobject.GranTotal = IIf(IsDBNull(_table.Rows(0)("GranTotal")), 0, _table.Rows(0)("GranTotal"))
                _entityobject.IEPS = IIf(IsDBNull(_table.Rows(0)("IEPS")), 0, _table.Rows(0)("IEPS"))
                _entityobject.Autorizada = IIf(IsDBNull(_table.Rows(0)("Autorizada")), "", _table.Rows(0)("Autorizada"))
                _entityobject.QuienAutoriza = IIf(IsDBNull(_table.Rows(0)("QuienAutoriza")), "", _table.Rows(0)("QuienAutoriza"))
                _entityobject.ProcesadaOC = IIf(IsDBNull(_table.Rows(0)("ProcesadaOC")), "", _table.Rows(0)("ProcesadaOC"))
                _entityobject.PorcTotalIVA = IIf(IsDBNull(_table.Rows(0)("PorcTotalIVA")), 0, _table.Rows(0)("PorcTotalIVA"))
                _entityobject.TiempoEntrega = IIf(IsDBNull(_table.Rows(0)("TiempoEntrega")), "", _table.Rows(0)("TiempoEntrega"))
                _entityobject.CondicionesPago = IIf(IsDBNull(_table.Rows(0)("CondicionesPago")), "", _table.Rows(0)("CondicionesPago"))
                _entityobject.FechaEntrega = IIf(IsDBNull(_table.Rows(0)("FechaEntrega")), Now, _table.Rows(0)("FechaEntrega"))
                _entityobject.Uso = IIf(IsDBNull(_table.Rows(0)("Uso")), "", _table.Rows(0)("Uso"))
                _entityobject.NumRequisicion = IIf(IsDBNull(_table.Rows(0)("NumRequisicion")), "", _table.Rows(0)("NumRequisicion"))
                _entityobject.NumReqCompra = IIf(IsDBNull(_table.Rows(0)("NumReqCompra")), "", _table.Rows(0)("NumReqCompra"))
                _entityobject.DoctoSD = IIf(IsDBNull(_table.Rows(0)("DoctoSD")), 0, _table.Rows(0)("DoctoSD"))
                _entityobject.DoctoRA = IIf(IsDBNull(_table.Rows(0)("DoctoRA")), 0, _table.Rows(0)("DoctoRA"))
                _entityobject.DoctoRC = IIf(IsDBNull(_table.Rows(0)("DoctoRC")), 0, _table.Rows(0)("DoctoRC"))
                _entityobject.DoctoOrigen = IIf(IsDBNull(_table.Rows(0)("DoctoOrigen")), 0, _table.Rows(0)("DoctoOrigen"))
                _entityobject.Prioridad = IIf(IsDBNull(_table.Rows(0)("Prioridad")), "", _table.Rows(0)("Prioridad"))
                ' Definitiva is the only header field with a Boolean default. The rest fall back
                ' to 0, an empty string or Now.
                _entityobject.Definitiva = IIf(IsDBNull(_table.Rows(0)("Definitiva")), False, _table.Rows(0)("Definitiva"))
                _entityobject.FueFaltante = IIf(IsDBNull(_table.Rows(0)("FueFaltante")), "", _table.Rows(0)("FueFaltante"))
            End If

            ' The num_doc>0 condition means a Num_Doc of zero or less returns no lines, even if
            ' the header query matched a row. For example, Num_Doc = 0 can give a filled header
            ' with an empty Detalle. _table is reused here, so the header rows are no longer
            ' reachable after this line.
            _sql = String.Format("select * from {0} where (num_doc>0)and(num_doc={1})", DetailTable, Num_Doc)
            _table = EVRERA.DataAccess.SqlHelper.ExecuteDatatable(_sql, EVRERA.GLOBAL.CONFIG.SystemConnectionString)

            Dim _entities As List(Of CLS_DocumentoGeneralDETInfo)
            Dim _detail As CLS_DocumentoGeneralDETInfo

            ' This list is never used. Lines go straight into _entityobject.Detalle below.
            _entities = New List(Of CLS_DocumentoGeneralDETInfo)

            If (Not _table Is Nothing AndAlso _table.Rows.Count > 0) Then

                ' Rows are added in the order the query returns them. The SQL has no ORDER BY, so
                ' line order depends on the database.
                For Each Row As DataRow In _table.Rows
                    _detail = New CLS_DocumentoGeneralDETInfo()
                    ' idDet is the only detail column read without a NULL fallback. A NULL here
                    ' makes the conversion throw, and the whole call ends in the Catch block.
                    _detail.Id = Row("idDet")
                    _detail.Cantidad = IIf(IsDBNull(Row("Cantidad")), 0, Row("Cantidad"))
                    _detail.Codigo = IIf(IsDBNull(Row("Codigo")), "", Row("Codigo"))
                    _detail.Descripcion = IIf(IsDBNull(Row("Descripcion")), "", Row("Descripcion"))
                    _detail.PrecioUnitario = IIf(IsDBNull(Row("PrecioUnitario")), 0, Row("PrecioUnitario"))
                    _detail.SubTotal = IIf(IsDBNull(Row("SubTotal")), 0, Row("SubTotal"))
                    _detail.PorcIVA = IIf(IsDBNull(Row("PorcIVA")), 0, Row("PorcIVA"))
                    _detail.PorcIEPS = IIf(IsDBNull(Row("PorcIEPS")), 0, Row("PorcIEPS"))
                    _detail.ValorIVA = IIf(IsDBNull(Row("ValorIVA")), 0, Row("ValorIVA"))
                    _detail.ValorIEPS = IIf(IsDBNull(Row("ValorIEPS")), 0, Row("ValorIEPS"))
                    _detail.REFDET1 = IIf(IsDBNull(Row("REFDET1")), 0, Row("REFDET1"))
                    _detail.Notas = IIf(IsDBNull(Row("Notas")), "", Row("Notas"))
                    _detail.CantSurtir = IIf(IsDBNull(Row("CantSurtir")), 0, Row("CantSurtir"))
                    _detail.CantSalidas = IIf(IsDBNull(Row("CantSalidas")), 0, Row("CantSalidas"))
                    _detail.Existencia = IIf(IsDBNull(Row("Existencia")), 0, Row("Existencia"))
                    _detail.CantCompra = IIf(IsDBNull(Row("CantCompra")), 0, Row("CantCompra"))
                    _detail.CantReqAlmacen = IIf(IsDBNull(Row("CantReqAlmacen")), 0, Row("CantReqAlmacen"))
                    _detail.CantReqCompra = IIf(IsDBNull(Row("CantReqCompra")), 0, Row("CantReqCompra"))
                    _detail.Minimo = IIf(IsDBNull(Row("Minimo")), 0, Row("Minimo"))
                    _detail.Maximo = IIf(IsDBNull(Row("Maximo")), 0, Row("Maximo"))
                    _detail.DocSalida = IIf(IsDBNull(Row("DocSalida")), 0, Row("DocSalida"))
                    _detail.DocReqCompra = IIf(IsDBNull(Row("DocReqCompra")), 0, Row("DocReqCompra"))
                    _detail.DocReqAlmacen = IIf(IsDBNull(Row("DocReqAlmacen")), 0, Row("DocReqAlmacen"))
                    _detail.CantAutCompra = IIf(IsDBNull(Row("CantAutCompra")), 0, Row("CantAutCompra"))
                    _detail.CantFaltante = IIf(IsDBNull(Row("CantFaltante")), 0, Row("CantFaltante"))
                    _detail.FolioProveedor = IIf(IsDBNull(Row("FolioProveedor")), 0, Row("FolioProveedor"))
                    ' Autorizado falls back to 0 like the numeric fields, unlike the header's
                    ' string-typed Autorizada.
                    _detail.Autorizado = IIf(IsDBNull(Row("Autorizado")), 0, Row("Autorizado"))
                    ' Lines are appended to the header object's own collection, so a header with
                    ' no matching row can still end up carrying lines.
                    _entityobject.Detalle.Add(_detail)
                Next
            End If

            ' The caller gets the same instance in every non-exception path, whether or not any
            ' header or detail rows were found.
            Return _entityobject

        Catch ex As Exception
            ' The method name is prefixed to the original message, so the console output and the
            ' rethrown text identify where the failure came from.
            Dim _message As String = String.Format("CLS_DocumentoGeneralDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(_message)
            ' The new exception holds only the message text. The original exception's type and
            ' stack trace are not attached as an inner exception.
            Throw New Exception(_message)

        End Try

    End Function

End Class
End Namespace
