Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK
Namespace DataLayer


    Partial Public Class CLS_DocumentoGeneralDAL

#Region " Get Entidad "
        ''' <summary>
        ''' Loads one purchasing document and its line items from tables picked through BookName. It
        ''' first resolves the header and detail table names. It then selects the header rows that
        ''' match the caller's filter and copies the first one into a new CLS_DocumentoGeneralInfo,
        ''' swapping database nulls for defaults. That header's Id drives a second query, which
        ''' reads each matching detail row into the entity's Detalle list. A failure in either step
        ''' is rethrown as a plain Exception whose message starts with this method's name.
        ''' </summary>
        Public Function GetEntityObject(ByVal Filtro As String) As ComprasCore.EntityObjects.CLS_DocumentoGeneralInfo
            Try
                Dim QueryHeader As String
                Dim QueryDet As String
                ' Both table names are looked up through the system connection string before any
                ' query runs, and the same connection string serves both data queries below.
                Dim HDocName As String = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                Dim DDOCNAME As String = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.GetDetailTableName(BookName, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

                ' Filtro is appended after "and" as raw SQL text, so the caller must pass a
                ' complete condition. For example, "num_doc = 15" yields "Select * from <header>
                ' where num_doc > 0 and num_doc = 15 ". The fixed num_doc > 0 clause drops header
                ' rows numbered zero or below, whatever the filter says.
                QueryHeader = String.Format("Select * from {0} where num_doc > 0 and {1} ", HDocName, Filtro)

                Dim dt As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(QueryHeader, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                Dim MainEntityInfo As New ComprasCore.EntityObjects.CLS_DocumentoGeneralInfo
                ' When no header row matches, MainEntityInfo keeps the values it had when it was
                ' created, and the detail query below still runs with that Id.
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    ' Documento Principal
                    With MainEntityInfo
                        ' Only row 0 is read, so if the filter matches several headers the rest
                        ' are ignored. Null handling follows one pattern: numeric columns fall
                        ' back to 0, text columns to "", Definitiva to False and the date columns
                        ' to Now. IIf returns Object, so each value is converted to the property's
                        ' type on assignment. A value that cannot convert raises an error, which
                        ' the Catch below handles.
                        .Id = (IIf(IsDBNull(dt.Rows(0)("num_doc")), 0, dt.Rows(0)("num_doc")))
                        .TipodeDocumento = (IIf(IsDBNull(dt.Rows(0)("TipodeDocumento")), 0, dt.Rows(0)("TipodeDocumento")))
                        .ClaveProveedor = (IIf(IsDBNull(dt.Rows(0)("ClaveProveedor")), "", dt.Rows(0)("ClaveProveedor")))
                        .NombreProveedor = (IIf(IsDBNull(dt.Rows(0)("NombreProveedor")), "", dt.Rows(0)("NombreProveedor")))
                        .ClaveDepartamen = (IIf(IsDBNull(dt.Rows(0)("ClaveDepartamen")), "", dt.Rows(0)("ClaveDepartamen")))
                        .NombreDepartame = (IIf(IsDBNull(dt.Rows(0)("NombreDepartame")), "", dt.Rows(0)("NombreDepartame")))
                        .Estatus = (IIf(IsDBNull(dt.Rows(0)("Estatus")), "", dt.Rows(0)("Estatus")))
                        .TipoDescuento = (IIf(IsDBNull(dt.Rows(0)("TipoDescuento")), "", dt.Rows(0)("TipoDescuento")))
                        .Descuento = (IIf(IsDBNull(dt.Rows(0)("Descuento")), 0, dt.Rows(0)("Descuento")))
                        .TotalSubTotal = (IIf(IsDBNull(dt.Rows(0)("TotalSubTotal")), 0, dt.Rows(0)("TotalSubTotal")))
                        .TotalIVA = (IIf(IsDBNull(dt.Rows(0)("TotalIVA")), 0, dt.Rows(0)("TotalIVA")))
                        .TotalDescuentos = (IIf(IsDBNull(dt.Rows(0)("TotalDescuentos")), 0, dt.Rows(0)("TotalDescuentos")))
                        .TotalGeneral = (IIf(IsDBNull(dt.Rows(0)("TotalGeneral")), 0, dt.Rows(0)("TotalGeneral")))
                        .TipodeIVA = (IIf(IsDBNull(dt.Rows(0)("TipodeIVA")), "", dt.Rows(0)("TipodeIVA")))
                        .Factura = (IIf(IsDBNull(dt.Rows(0)("Factura")), "", dt.Rows(0)("Factura")))
                        .OrdendeCompra = (IIf(IsDBNull(dt.Rows(0)("OrdendeCompra")), "", dt.Rows(0)("OrdendeCompra")))
                        .Observaciones1 = (IIf(IsDBNull(dt.Rows(0)("Observaciones1")), "", dt.Rows(0)("Observaciones1")))
                        .Observaciones2 = (IIf(IsDBNull(dt.Rows(0)("Observaciones2")), "", dt.Rows(0)("Observaciones2")))
                        .Documento = (IIf(IsDBNull(dt.Rows(0)("Documento")), 0, dt.Rows(0)("Documento")))
                        .REF1 = (IIf(IsDBNull(dt.Rows(0)("REF1")), 0, dt.Rows(0)("REF1")))
                        .REF2 = (IIf(IsDBNull(dt.Rows(0)("REF2")), 0, dt.Rows(0)("REF2")))
                        ' A null FechaDocumento becomes the moment of this read. Afterwards a
                        ' missing date cannot be told apart from a stored one, and the same holds
                        ' for FechaEntrega.
                        .FechaDocumento = (IIf(IsDBNull(dt.Rows(0)("FechaDocumento")), Now, dt.Rows(0)("FechaDocumento")))
                        .RetIVA = (IIf(IsDBNull(dt.Rows(0)("RetIVA")), 0, dt.Rows(0)("RetIVA")))
                        .RetISR = (IIf(IsDBNull(dt.Rows(0)("RetISR")), 0, dt.Rows(0)("RetISR")))
                        .RetFlete = (IIf(IsDBNull(dt.Rows(0)("RetFlete")), 0, dt.Rows(0)("RetFlete")))
                        .RetIVAxArren = (IIf(IsDBNull(dt.Rows(0)("RetIVAxArren")), 0, dt.Rows(0)("RetIVAxArren")))
                        .RetISRxArren = (IIf(IsDBNull(dt.Rows(0)("RetISRxArren")), 0, dt.Rows(0)("RetISRxArren")))
                        .GranTotal = (IIf(IsDBNull(dt.Rows(0)("GranTotal")), 0, dt.Rows(0)("GranTotal")))
                        .IEPS = (IIf(IsDBNull(dt.Rows(0)("IEPS")), 0, dt.Rows(0)("IEPS")))
                        .Autorizada = (IIf(IsDBNull(dt.Rows(0)("Autorizada")), "", dt.Rows(0)("Autorizada")))
                        .QuienAutoriza = (IIf(IsDBNull(dt.Rows(0)("QuienAutoriza")), "", dt.Rows(0)("QuienAutoriza")))
                        .ProcesadaOC = (IIf(IsDBNull(dt.Rows(0)("ProcesadaOC")), "", dt.Rows(0)("ProcesadaOC")))
                        .PorcTotalIVA = (IIf(IsDBNull(dt.Rows(0)("PorcTotalIVA")), 0, dt.Rows(0)("PorcTotalIVA")))
                        .TiempoEntrega = (IIf(IsDBNull(dt.Rows(0)("TiempoEntrega")), "", dt.Rows(0)("TiempoEntrega")))
                        .CondicionesPago = (IIf(IsDBNull(dt.Rows(0)("CondicionesPago")), "", dt.Rows(0)("CondicionesPago")))
                        .FechaEntrega = (IIf(IsDBNull(dt.Rows(0)("FechaEntrega")), Now, dt.Rows(0)("FechaEntrega")))
                        .Uso = (IIf(IsDBNull(dt.Rows(0)("Uso")), "", dt.Rows(0)("Uso")))
                        .NumRequisicion = (IIf(IsDBNull(dt.Rows(0)("NumRequisicion")), "", dt.Rows(0)("NumRequisicion")))
                        .NumReqCompra = (IIf(IsDBNull(dt.Rows(0)("NumReqCompra")), "", dt.Rows(0)("NumReqCompra")))
                        .DoctoSD = (IIf(IsDBNull(dt.Rows(0)("DoctoSD")), 0, dt.Rows(0)("DoctoSD")))
                        .DoctoRA = (IIf(IsDBNull(dt.Rows(0)("DoctoRA")), 0, dt.Rows(0)("DoctoRA")))
                        .DoctoRC = (IIf(IsDBNull(dt.Rows(0)("DoctoRC")), 0, dt.Rows(0)("DoctoRC")))
                        .DoctoOrigen = (IIf(IsDBNull(dt.Rows(0)("DoctoOrigen")), 0, dt.Rows(0)("DoctoOrigen")))
                        .Prioridad = (IIf(IsDBNull(dt.Rows(0)("Prioridad")), "", dt.Rows(0)("Prioridad")))
                        ' Definitiva is the only header column with a Boolean default. A null
                        ' there reads as False, the same as an explicit false.
                        .Definitiva = (IIf(IsDBNull(dt.Rows(0)("Definitiva")), False, dt.Rows(0)("Definitiva")))
                        .FueFaltante = (IIf(IsDBNull(dt.Rows(0)("FueFaltante")), "", dt.Rows(0)("FueFaltante")))
                    End With

                End If
                ' The header Id is formatted straight into the SQL as a number. Because of
                ' num_doc>0, an Id of zero or below returns no detail rows, so a document without
                ' a valid number ends up with an empty Detalle.
                QueryDet = String.Format("select * from {0} where (num_doc>0) and (num_doc={1})", DDOCNAME, MainEntityInfo.Id)
                ' dt is reused for the detail rows, since the header values have already been
                ' copied out.
                dt = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(QueryDet, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                Dim ListaDetalle As New List(Of ComprasCore.EntityObjects.CLS_DocumentoGeneralDETInfo)
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    ' Rows are iterated as Object, so each drdet("...") lookup below is resolved
                    ' at run time. A misspelled or missing column name fails only when this loop
                    ' runs.
                    For Each drdet As Object In dt.Rows
                        Dim detinfo As New ComprasCore.EntityObjects.CLS_DocumentoGeneralDETInfo
                        'Detalle
                        With detinfo
                            ' Unlike the other detail columns, idDet has no null fallback. Its
                            ' value is assigned to Id as it stands.
                            .Id = drdet("idDet")
                            ' Detail nulls follow the header's pattern: quantities, amounts,
                            ' percentages and document references become 0, and Codigo,
                            ' Descripcion and Notas become "".
                            .Cantidad = (IIf(IsDBNull(drdet("Cantidad")), 0, drdet("Cantidad")))
                            .Codigo = (IIf(IsDBNull(drdet("Codigo")), "", drdet("Codigo")))
                            .Descripcion = (IIf(IsDBNull(drdet("Descripcion")), "", drdet("Descripcion")))
                            .PrecioUnitario = (IIf(IsDBNull(drdet("PrecioUnitario")), 0, drdet("PrecioUnitario")))
                            .SubTotal = (IIf(IsDBNull(drdet("SubTotal")), 0, drdet("SubTotal")))
                            .PorcIVA = (IIf(IsDBNull(drdet("PorcIVA")), 0, drdet("PorcIVA")))
                            .PorcIEPS = (IIf(IsDBNull(drdet("PorcIEPS")), 0, drdet("PorcIEPS")))
                            .ValorIVA = (IIf(IsDBNull(drdet("ValorIVA")), 0, drdet("ValorIVA")))
                            .ValorIEPS = (IIf(IsDBNull(drdet("ValorIEPS")), 0, drdet("ValorIEPS")))
                            .REFDET1 = (IIf(IsDBNull(drdet("REFDET1")), 0, drdet("REFDET1")))
                            .Notas = (IIf(IsDBNull(drdet("Notas")), "", drdet("Notas")))
                            .CantSurtir = (IIf(IsDBNull(drdet("CantSurtir")), 0, drdet("CantSurtir")))
                            .CantSalidas = (IIf(IsDBNull(drdet("CantSalidas")), 0, drdet("CantSalidas")))
                            .Existencia = (IIf(IsDBNull(drdet("Existencia")), 0, drdet("Existencia")))
                            .CantCompra = (IIf(IsDBNull(drdet("CantCompra")), 0, drdet("CantCompra")))
                            .CantReqAlmacen = (IIf(IsDBNull(drdet("CantReqAlmacen")), 0, drdet("CantReqAlmacen")))
                            .CantReqCompra = (IIf(IsDBNull(drdet("CantReqCompra")), 0, drdet("CantReqCompra")))
                            .Minimo = (IIf(IsDBNull(drdet("Minimo")), 0, drdet("Minimo")))
                            .Maximo = (IIf(IsDBNull(drdet("Maximo")), 0, drdet("Maximo")))
                            .DocSalida = (IIf(IsDBNull(drdet("DocSalida")), 0, drdet("DocSalida")))
                            .DocReqCompra = (IIf(IsDBNull(drdet("DocReqCompra")), 0, drdet("DocReqCompra")))
                            .DocReqAlmacen = (IIf(IsDBNull(drdet("DocReqAlmacen")), 0, drdet("DocReqAlmacen")))
                            .CantAutCompra = (IIf(IsDBNull(drdet("CantAutCompra")), 0, drdet("CantAutCompra")))
                            .CantFaltante = (IIf(IsDBNull(drdet("CantFaltante")), 0, drdet("CantFaltante")))
                            .FolioProveedor = (IIf(IsDBNull(drdet("FolioProveedor")), 0, drdet("FolioProveedor")))
                            .Autorizado = (IIf(IsDBNull(drdet("Autorizado")), 0, drdet("Autorizado")))

                        End With

                        ' Lines are appended in the order the query returns them. The detail
                        ' SELECT has no ORDER BY, so that order is whatever the database produces.
                        MainEntityInfo.Detalle.Add(detinfo)
                    Next
                End If
                'Devolver Identidad
                Return MainEntityInfo
            Catch ex As Exception
                ' Only ex.Message is kept. The new Exception carries no inner exception, so the
                ' caller does not receive the original exception type or stack trace, and the
                ' console line is the only local record of the failure.
                Dim ErrMessage As String = String.Format("CLS_DocumentoGeneralDAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(ErrMessage)
                Throw New Exception(ErrMessage)
            End Try
        End Function

#End Region

    End Class

End Namespace
