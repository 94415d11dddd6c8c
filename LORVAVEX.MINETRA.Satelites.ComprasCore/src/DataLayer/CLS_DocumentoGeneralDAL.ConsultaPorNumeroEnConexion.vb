' Loads one stored document by its number and assembles it into a CLS_DocumentoGeneralInfo holding
' both header and detail lines. GetHeaderTableName and GetDetailTableName first resolve the header
' and detail table names for the current BookName. The header row whose num_doc matches fills the
' object's scalar properties. Every matching detail row then becomes a CLS_DocumentoGeneralDETInfo
' appended to its Detalle collection. Both reads go through SqlHelper.ExecuteDatatable on the same
' connection string, null columns are replaced by fixed defaults, and any failure is written to
' the console and rethrown under the method's name.
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Namespace DataLayer
Partial Public Class CLS_DocumentoGeneralDAL

#Region " Get "
    ''' <summary>
    ''' Always returns a new object unless an exception occurs. When no header row matches, the
    ''' header properties keep whatever the CLS_DocumentoGeneralInfo constructor gives them, and the
    ''' detail query still runs, so Detalle may be filled while the header is empty.
    ''' </summary>
    Public Function GetEntityObject(ByVal Num_Doc As Integer, ByVal ConnString As String) As CLS_DocumentoGeneralInfo
        Try
            Dim detTableName As String
            Dim cmdFilter As String
            Dim dt As DataTable


            ' Both table names are derived from Me.BookName, so BookName must be set on this
            ' instance before the call. The lookups use the same ConnString as the data queries
            ' that follow.
            Dim HeaderTable As String = GetHeaderTableName(Me.BookName, ConnString)
            detTableName = GetDetailTableName(Me.BookName, ConnString)

            ' Num_Doc is written into the SQL text as decimal digits. For example, Num_Doc 42 with
            ' a header table named H produces "Select * from H where num_doc = 42".
            cmdFilter = String.Format("Select * from {0} where num_doc = {1}", _
                                      HeaderTable, Num_Doc)
            dt = SqlHelper.ExecuteDatatable(cmdFilter, ConnString)

            Dim objCLS_DocumentoGeneralInfo = New CLS_DocumentoGeneralInfo

            ' Only row 0 is read, so if more than one header row carries the same num_doc, the
            ' others are ignored.
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' Each header column follows the same rule: DBNull becomes a fixed default, and
                ' any other value passes through. IIf evaluates both branches and returns Object,
                ' so the value reaches the property by late-bound conversion to its type. A column
                ' missing from the header table makes Item throw, and that failure ends up in the
                ' Catch below.
                objCLS_DocumentoGeneralInfo.Id = IIf(IsDBNull(dt.Rows(0).Item("num_doc")), 0, dt.Rows(0).Item("num_doc"))
                objCLS_DocumentoGeneralInfo.TipodeDocumento = IIf(IsDBNull(dt.Rows(0).Item("TipodeDocumento")), 0, dt.Rows(0).Item("TipodeDocumento"))
                objCLS_DocumentoGeneralInfo.ClaveProveedor = IIf(IsDBNull(dt.Rows(0).Item("ClaveProveedor")), "", dt.Rows(0).Item("ClaveProveedor"))
                objCLS_DocumentoGeneralInfo.NombreProveedor = IIf(IsDBNull(dt.Rows(0).Item("NombreProveedor")), "", dt.Rows(0).Item("NombreProveedor"))
                objCLS_DocumentoGeneralInfo.ClaveDepartamen = IIf(IsDBNull(dt.Rows(0).Item("ClaveDepartamen")), "", dt.Rows(0).Item("ClaveDepartamen"))
                objCLS_DocumentoGeneralInfo.NombreDepartame = IIf(IsDBNull(dt.Rows(0).Item("NombreDepartame")), "", dt.Rows(0).Item("NombreDepartame"))
                objCLS_DocumentoGeneralInfo.Estatus = IIf(IsDBNull(dt.Rows(0).Item("Estatus")), "", dt.Rows(0).Item("Estatus"))
                objCLS_DocumentoGeneralInfo.TipoDescuento = IIf(IsDBNull(dt.Rows(0).Item("TipoDescuento")), "", dt.Rows(0).Item("TipoDescuento"))
                objCLS_DocumentoGeneralInfo.Descuento = IIf(IsDBNull(dt.Rows(0).Item("Descuento")), 0, dt.Rows(0).Item("Descuento"))
                objCLS_DocumentoGeneralInfo.TotalSubTotal = IIf(IsDBNull(dt.Rows(0).Item("TotalSubTotal")), 0, dt.Rows(0).Item("TotalSubTotal"))
                objCLS_DocumentoGeneralInfo.TotalIVA = IIf(IsDBNull(dt.Rows(0).Item("TotalIVA")), 0, dt.Rows(0).Item("TotalIVA"))
                objCLS_DocumentoGeneralInfo.TotalDescuentos = IIf(IsDBNull(dt.Rows(0).Item("TotalDescuentos")), 0, dt.Rows(0).Item("TotalDescuentos"))
                objCLS_DocumentoGeneralInfo.TotalGeneral = IIf(IsDBNull(dt.Rows(0).Item("TotalGeneral")), 0, dt.Rows(0).Item("TotalGeneral"))
                objCLS_DocumentoGeneralInfo.TipodeIVA = IIf(IsDBNull(dt.Rows(0).Item("TipodeIVA")), "", dt.Rows(0).Item("TipodeIVA"))
                objCLS_DocumentoGeneralInfo.Factura = IIf(IsDBNull(dt.Rows(0).Item("Factura")), "", dt.Rows(0).Item("Factura"))
                objCLS_DocumentoGeneralInfo.OrdendeCompra = IIf(IsDBNull(dt.Rows(0).Item("OrdendeCompra")), "", dt.Rows(0).Item("OrdendeCompra"))
                objCLS_DocumentoGeneralInfo.Observaciones1 = IIf(IsDBNull(dt.Rows(0).Item("Observaciones1")), "", dt.Rows(0).Item("Observaciones1"))
                objCLS_DocumentoGeneralInfo.Observaciones2 = IIf(IsDBNull(dt.Rows(0).Item("Observaciones2")), "", dt.Rows(0).Item("Observaciones2"))
                objCLS_DocumentoGeneralInfo.Documento = IIf(IsDBNull(dt.Rows(0).Item("Documento")), 0, dt.Rows(0).Item("Documento"))
                objCLS_DocumentoGeneralInfo.REF1 = IIf(IsDBNull(dt.Rows(0).Item("REF1")), 0, dt.Rows(0).Item("REF1"))
                objCLS_DocumentoGeneralInfo.REF2 = IIf(IsDBNull(dt.Rows(0).Item("REF2")), 0, dt.Rows(0).Item("REF2"))
                ' A null FechaDocumento becomes Now, the moment of loading, rather than a stored
                ' date. Two loads of the same null record can therefore return different dates.
                objCLS_DocumentoGeneralInfo.FechaDocumento = IIf(IsDBNull(dt.Rows(0).Item("FechaDocumento")), Now, dt.Rows(0).Item("FechaDocumento"))
                objCLS_DocumentoGeneralInfo.RetIVA = IIf(IsDBNull(dt.Rows(0).Item("RetIVA")), 0, dt.Rows(0).Item("RetIVA"))
                objCLS_DocumentoGeneralInfo.RetISR = IIf(IsDBNull(dt.Rows(0).Item("RetISR")), 0, dt.Rows(0).Item("RetISR"))
                objCLS_DocumentoGeneralInfo.RetFlete = IIf(IsDBNull(dt.Rows(0).Item("RetFlete")), 0, dt.Rows(0).Item("RetFlete"))
                objCLS_DocumentoGeneralInfo.RetIVAxArren = IIf(IsDBNull(dt.Rows(0).Item("RetIVAxArren")), 0, dt.Rows(0).Item("RetIVAxArren"))
                objCLS_DocumentoGeneralInfo.RetISRxArren = IIf(IsDBNull(dt.Rows(0).Item("RetISRxArren")), 0, dt.Rows(0).Item("RetISRxArren"))
                objCLS_DocumentoGeneralInfo.GranTotal = IIf(IsDBNull(dt.Rows(0).Item("GranTotal")), 0, dt.Rows(0).Item("GranTotal"))
                objCLS_DocumentoGeneralInfo.IEPS = IIf(IsDBNull(dt.Rows(0).Item("IEPS")), 0, dt.Rows(0).Item("IEPS"))
                objCLS_DocumentoGeneralInfo.Autorizada = IIf(IsDBNull(dt.Rows(0).Item("Autorizada")), "", dt.Rows(0).Item("Autorizada"))
                objCLS_DocumentoGeneralInfo.QuienAutoriza = IIf(IsDBNull(dt.Rows(0).Item("QuienAutoriza")), "", dt.Rows(0).Item("QuienAutoriza"))
                objCLS_DocumentoGeneralInfo.ProcesadaOC = IIf(IsDBNull(dt.Rows(0).Item("ProcesadaOC")), "", dt.Rows(0).Item("ProcesadaOC"))
                objCLS_DocumentoGeneralInfo.PorcTotalIVA = IIf(IsDBNull(dt.Rows(0).Item("PorcTotalIVA")), 0, dt.Rows(0).Item("PorcTotalIVA"))
                objCLS_DocumentoGeneralInfo.TiempoEntrega = IIf(IsDBNull(dt.Rows(0).Item("TiempoEntrega")), "", dt.Rows(0).Item("TiempoEntrega"))
                objCLS_DocumentoGeneralInfo.CondicionesPago = IIf(IsDBNull(dt.Rows(0).Item("CondicionesPago")), "", dt.Rows(0).Item("CondicionesPago"))
                ' FechaEntrega uses the same load-time default as FechaDocumento.
                objCLS_DocumentoGeneralInfo.FechaEntrega = IIf(IsDBNull(dt.Rows(0).Item("FechaEntrega")), Now, dt.Rows(0).Item("FechaEntrega"))
                objCLS_DocumentoGeneralInfo.Uso = IIf(IsDBNull(dt.Rows(0).Item("Uso")), "", dt.Rows(0).Item("Uso"))
                objCLS_DocumentoGeneralInfo.NumRequisicion = IIf(IsDBNull(dt.Rows(0).Item("NumRequisicion")), "", dt.Rows(0).Item("NumRequisicion"))
                objCLS_DocumentoGeneralInfo.NumReqCompra = IIf(IsDBNull(dt.Rows(0).Item("NumReqCompra")), "", dt.Rows(0).Item("NumReqCompra"))
                objCLS_DocumentoGeneralInfo.DoctoSD = IIf(IsDBNull(dt.Rows(0).Item("DoctoSD")), 0, dt.Rows(0).Item("DoctoSD"))
                objCLS_DocumentoGeneralInfo.DoctoRA = IIf(IsDBNull(dt.Rows(0).Item("DoctoRA")), 0, dt.Rows(0).Item("DoctoRA"))
                objCLS_DocumentoGeneralInfo.DoctoRC = IIf(IsDBNull(dt.Rows(0).Item("DoctoRC")), 0, dt.Rows(0).Item("DoctoRC"))
                objCLS_DocumentoGeneralInfo.DoctoOrigen = IIf(IsDBNull(dt.Rows(0).Item("DoctoOrigen")), 0, dt.Rows(0).Item("DoctoOrigen"))
                objCLS_DocumentoGeneralInfo.Prioridad = IIf(IsDBNull(dt.Rows(0).Item("Prioridad")), "", dt.Rows(0).Item("Prioridad"))
                ' Definitiva is the only header field defaulted to a Boolean.
                objCLS_DocumentoGeneralInfo.Definitiva = IIf(IsDBNull(dt.Rows(0).Item("Definitiva")), False, dt.Rows(0).Item("Definitiva"))
                objCLS_DocumentoGeneralInfo.FueFaltante = IIf(IsDBNull(dt.Rows(0).Item("FueFaltante")), "", dt.Rows(0).Item("FueFaltante"))

            End If

            ' The extra num_doc>0 condition means a zero or negative Num_Doc never returns detail
            ' lines, even if rows with that number exist. For example, Num_Doc 0 yields an empty
            ' Detalle, while the header query above has no such guard.
            cmdFilter = String.Format("select * from {0} where (num_doc>0)and(num_doc={1})", detTableName, Num_Doc)
            ' dt is reused here, replacing the header result, which is no longer needed.
            dt = SqlHelper.ExecuteDatatable(cmdFilter, ConnString)
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' dr is declared As Object, so dr("column") is a late-bound call to the DataRow's
                ' default indexer.
                For Each dr As Object In dt.Rows
                    Dim objProcLorvavexDet As New CLS_DocumentoGeneralDETInfo
                    ' idDet is copied without the DBNull check the other detail columns get, so
                    ' its raw value goes straight to Id.
                    objProcLorvavexDet.Id = dr("idDet")
                    ' The remaining detail columns use the header's pattern: DBNull becomes 0, or
                    ' an empty string for text fields.
                    objProcLorvavexDet.Cantidad = IIf(IsDBNull(dr("Cantidad")), 0, dr("Cantidad"))
                    objProcLorvavexDet.Codigo = IIf(IsDBNull(dr("Codigo")), "", dr("Codigo"))
                    objProcLorvavexDet.Descripcion = IIf(IsDBNull(dr("Descripcion")), "", dr("Descripcion"))
                    objProcLorvavexDet.PrecioUnitario = IIf(IsDBNull(dr("PrecioUnitario")), 0, dr("PrecioUnitario"))
                    objProcLorvavexDet.SubTotal = IIf(IsDBNull(dr("SubTotal")), 0, dr("SubTotal"))
                    objProcLorvavexDet.PorcIVA = IIf(IsDBNull(dr("PorcIVA")), 0, dr("PorcIVA"))
                    objProcLorvavexDet.PorcIEPS = IIf(IsDBNull(dr("PorcIEPS")), 0, dr("PorcIEPS"))
                    objProcLorvavexDet.ValorIVA = IIf(IsDBNull(dr("ValorIVA")), 0, dr("ValorIVA"))
                    objProcLorvavexDet.ValorIEPS = IIf(IsDBNull(dr("ValorIEPS")), 0, dr("ValorIEPS"))
                    objProcLorvavexDet.REFDET1 = IIf(IsDBNull(dr("REFDET1")), 0, dr("REFDET1"))
                    objProcLorvavexDet.Notas = IIf(IsDBNull(dr("Notas")), "", dr("Notas"))
                    objProcLorvavexDet.CantSurtir = IIf(IsDBNull(dr("CantSurtir")), 0, dr("CantSurtir"))
                    objProcLorvavexDet.CantSalidas = IIf(IsDBNull(dr("CantSalidas")), 0, dr("CantSalidas"))
                    objProcLorvavexDet.Existencia = IIf(IsDBNull(dr("Existencia")), 0, dr("Existencia"))
                    objProcLorvavexDet.CantCompra = IIf(IsDBNull(dr("CantCompra")), 0, dr("CantCompra"))
                    objProcLorvavexDet.CantReqAlmacen = IIf(IsDBNull(dr("CantReqAlmacen")), 0, dr("CantReqAlmacen"))
                    objProcLorvavexDet.CantReqCompra = IIf(IsDBNull(dr("CantReqCompra")), 0, dr("CantReqCompra"))
                    objProcLorvavexDet.Minimo = IIf(IsDBNull(dr("Minimo")), 0, dr("Minimo"))
                    objProcLorvavexDet.Maximo = IIf(IsDBNull(dr("Maximo")), 0, dr("Maximo"))
                    objProcLorvavexDet.DocSalida = IIf(IsDBNull(dr("DocSalida")), 0, dr("DocSalida"))
                    objProcLorvavexDet.DocReqCompra = IIf(IsDBNull(dr("DocReqCompra")), 0, dr("DocReqCompra"))
                    objProcLorvavexDet.DocReqAlmacen = IIf(IsDBNull(dr("DocReqAlmacen")), 0, dr("DocReqAlmacen"))
                    objProcLorvavexDet.CantAutCompra = IIf(IsDBNull(dr("CantAutCompra")), 0, dr("CantAutCompra"))
                    objProcLorvavexDet.CantFaltante = IIf(IsDBNull(dr("CantFaltante")), 0, dr("CantFaltante"))
                    objProcLorvavexDet.FolioProveedor = IIf(IsDBNull(dr("FolioProveedor")), 0, dr("FolioProveedor"))
                    ' Autorizado defaults to 0 here, while the header's Autorizada defaults to an
                    ' empty string.
                    objProcLorvavexDet.Autorizado = IIf(IsDBNull(dr("Autorizado")), 0, dr("Autorizado"))

                    ' Lines are appended in the order the rows come back. The query has no ORDER
                    ' BY, so that order is whatever the database returns.
                    objCLS_DocumentoGeneralInfo.Detalle.Add(objProcLorvavexDet)

                Next

            End If
            ' The returned object may carry a header with no lines, lines with a default header,
            ' or both filled.
            Return objCLS_DocumentoGeneralInfo
        Catch ex As Exception
            ' The wrapped message is prefixed with the class and method name, so console output
            ' and callers can tell where it came from.
            Dim strError As String = String.Format("CLS_DocumentoGeneralDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(strError)
            ' Only the message text goes into the new exception. The original exception is not
            ' attached as its InnerException, so its type and stack trace do not reach the caller.
            Throw New Exception(strError)
        End Try

    End Function

#End Region

End Class
End Namespace
