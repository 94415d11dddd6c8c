Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.RESTAURANTE.MinetraServiceLogic.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.EntityObjects
Namespace DataLayer
Partial Public Class CLS_DocumentoGeneralDAL
    ''' <summary>
    ''' Builds the query from a caller-supplied WHERE fragment and maps every returned header row
    ''' into a CLS_DocumentoGeneralInfo. Filtro must be a complete SQL boolean expression, because
    ''' it is inserted verbatim between two "and" clauses. An empty Filtro produces "and  and",
    ''' which the database rejects, and that error surfaces through the Catch below.
    ''' </summary>
    Public Function GetDocumentosXFiltro(ByVal Filtro As String) As List(Of CLS_DocumentoGeneralInfo)
        Dim oRedValue As List(Of CLS_DocumentoGeneralInfo)
        Dim oData As Data.DataTable
        Dim sSql As String
        Dim i As Integer

        ' The list is created before the query runs, so a query that returns no rows still gives
        ' the caller an empty list rather than Nothing.
        oRedValue = New List(Of CLS_DocumentoGeneralInfo)

        Try
            ' With Filtro = "Estatus = 'A'" the text becomes "Select * from <HeaderTableName>
            ' where num_doc > 0 and Estatus = 'A' and FechaDocumento is not null order by
            ' FechaDocumento desc". The newest documents therefore come first, and rows without a
            ' positive num_doc or without a date are never returned.
            sSql = String.Format("Select * from {0} where num_doc > 0 and {1} and FechaDocumento is not null order by FechaDocumento desc ", _
                                 HeaderTableName, _
                                 Filtro)

            ' The statement runs against CONFIG.SystemConnectionString as plain text, so the final
            ' SQL is exactly the string built above.
            oData = SqlHelper.ExecuteDatatable(sSql, CONFIG.SystemConnectionString)

            ' A Nothing table and an empty table are both treated as no results, and the empty
            ' list from above is returned unchanged.
            If (Not oData Is Nothing) AndAlso (oData.Rows.Count > 0) Then

                Dim oDocEnc As CLS_DocumentoGeneralInfo
                ' Each iteration creates a new info object, so every list entry is independent and
                ' the output keeps the query's date-descending order.
                For i = 0 To oData.Rows.Count - 1

                    oDocEnc = New CLS_DocumentoGeneralInfo

                    ' IIf evaluates both branches and returns Object, which is then implicitly
                    ' converted to the property's type. The IsDBNull test is what keeps a database
                    ' null from reaching that conversion. Because the query requires num_doc > 0,
                    ' every returned Id is positive.
                    oDocEnc.Id = IIf(IsDBNull(oData.Rows(i)("num_doc")), 0, oData.Rows(i)("num_doc"))
                    oDocEnc.TipodeDocumento = IIf(IsDBNull(oData.Rows(i)("TipodeDocumento")), 0, oData.Rows(i)("TipodeDocumento"))
                    ' Text columns fall back to "" when null, while numeric columns fall back to
                    ' 0. Callers therefore cannot tell a stored empty value from a missing one.
                    oDocEnc.ClaveProveedor = IIf(IsDBNull(oData.Rows(i)("ClaveProveedor")), "", oData.Rows(i)("ClaveProveedor"))
                    oDocEnc.NombreProveedor = IIf(IsDBNull(oData.Rows(i)("NombreProveedor")), "", oData.Rows(i)("NombreProveedor"))
                    oDocEnc.ClaveDepartamen = IIf(IsDBNull(oData.Rows(i)("ClaveDepartamen")), "", oData.Rows(i)("ClaveDepartamen"))
                    oDocEnc.NombreDepartame = IIf(IsDBNull(oData.Rows(i)("NombreDepartame")), "", oData.Rows(i)("NombreDepartame"))
                    oDocEnc.Estatus = IIf(IsDBNull(oData.Rows(i)("Estatus")), "", oData.Rows(i)("Estatus"))
                    oDocEnc.TipoDescuento = IIf(IsDBNull(oData.Rows(i)("TipoDescuento")), "", oData.Rows(i)("TipoDescuento"))
                    ' Amounts and rates such as Descuento, the totals and the retentions all read
                    ' a null as 0, so sums built from these objects treat missing values as zero.
                    oDocEnc.Descuento = IIf(IsDBNull(oData.Rows(i)("Descuento")), 0, oData.Rows(i)("Descuento"))
                    oDocEnc.TotalSubTotal = IIf(IsDBNull(oData.Rows(i)("TotalSubTotal")), 0, oData.Rows(i)("TotalSubTotal"))
                    oDocEnc.TotalIVA = IIf(IsDBNull(oData.Rows(i)("TotalIVA")), 0, oData.Rows(i)("TotalIVA"))
                    oDocEnc.TotalDescuentos = IIf(IsDBNull(oData.Rows(i)("TotalDescuentos")), 0, oData.Rows(i)("TotalDescuentos"))
                    oDocEnc.TotalGeneral = IIf(IsDBNull(oData.Rows(i)("TotalGeneral")), 0, oData.Rows(i)("TotalGeneral"))
                    oDocEnc.TipodeIVA = IIf(IsDBNull(oData.Rows(i)("TipodeIVA")), "", oData.Rows(i)("TipodeIVA"))
                    oDocEnc.Factura = IIf(IsDBNull(oData.Rows(i)("Factura")), "", oData.Rows(i)("Factura"))
                    oDocEnc.OrdendeCompra = IIf(IsDBNull(oData.Rows(i)("OrdendeCompra")), "", oData.Rows(i)("OrdendeCompra"))
                    oDocEnc.Observaciones1 = IIf(IsDBNull(oData.Rows(i)("Observaciones1")), "", oData.Rows(i)("Observaciones1"))
                    oDocEnc.Observaciones2 = IIf(IsDBNull(oData.Rows(i)("Observaciones2")), "", oData.Rows(i)("Observaciones2"))
                    oDocEnc.Documento = IIf(IsDBNull(oData.Rows(i)("Documento")), 0, oData.Rows(i)("Documento"))
                    oDocEnc.REF1 = IIf(IsDBNull(oData.Rows(i)("REF1")), 0, oData.Rows(i)("REF1"))
                    oDocEnc.REF2 = IIf(IsDBNull(oData.Rows(i)("REF2")), 0, oData.Rows(i)("REF2"))
                    oDocEnc.FechaDocumento = IIf(IsDBNull(oData.Rows(i)("FechaDocumento")), Now, oData.Rows(i)("FechaDocumento"))
                    oDocEnc.RetIVA = IIf(IsDBNull(oData.Rows(i)("RetIVA")), 0, oData.Rows(i)("RetIVA"))
                    oDocEnc.RetISR = IIf(IsDBNull(oData.Rows(i)("RetISR")), 0, oData.Rows(i)("RetISR"))
                    oDocEnc.RetFlete = IIf(IsDBNull(oData.Rows(i)("RetFlete")), 0, oData.Rows(i)("RetFlete"))
                    oDocEnc.RetIVAxArren = IIf(IsDBNull(oData.Rows(i)("RetIVAxArren")), 0, oData.Rows(i)("RetIVAxArren"))
                    oDocEnc.RetISRxArren = IIf(IsDBNull(oData.Rows(i)("RetISRxArren")), 0, oData.Rows(i)("RetISRxArren"))
                    oDocEnc.GranTotal = IIf(IsDBNull(oData.Rows(i)("GranTotal")), 0, oData.Rows(i)("GranTotal"))
                    oDocEnc.IEPS = IIf(IsDBNull(oData.Rows(i)("IEPS")), 0, oData.Rows(i)("IEPS"))
                    oDocEnc.Autorizada = IIf(IsDBNull(oData.Rows(i)("Autorizada")), "", oData.Rows(i)("Autorizada"))
                    oDocEnc.QuienAutoriza = IIf(IsDBNull(oData.Rows(i)("QuienAutoriza")), "", oData.Rows(i)("QuienAutoriza"))
                    oDocEnc.ProcesadaOC = IIf(IsDBNull(oData.Rows(i)("ProcesadaOC")), "", oData.Rows(i)("ProcesadaOC"))
                    oDocEnc.PorcTotalIVA = IIf(IsDBNull(oData.Rows(i)("PorcTotalIVA")), 0, oData.Rows(i)("PorcTotalIVA"))
                    oDocEnc.TiempoEntrega = IIf(IsDBNull(oData.Rows(i)("TiempoEntrega")), "", oData.Rows(i)("TiempoEntrega"))
                    oDocEnc.CondicionesPago = IIf(IsDBNull(oData.Rows(i)("CondicionesPago")), "", oData.Rows(i)("CondicionesPago"))
                    ' A null FechaEntrega becomes the current time at the moment of reading, so
                    ' two reads of the same row can yield different delivery dates.
                    oDocEnc.FechaEntrega = IIf(IsDBNull(oData.Rows(i)("FechaEntrega")), Now, oData.Rows(i)("FechaEntrega"))
                    oDocEnc.Uso = IIf(IsDBNull(oData.Rows(i)("Uso")), "", oData.Rows(i)("Uso"))
                    oDocEnc.NumRequisicion = IIf(IsDBNull(oData.Rows(i)("NumRequisicion")), "", oData.Rows(i)("NumRequisicion"))
                    oDocEnc.NumReqCompra = IIf(IsDBNull(oData.Rows(i)("NumReqCompra")), "", oData.Rows(i)("NumReqCompra"))
                    oDocEnc.DoctoSD = IIf(IsDBNull(oData.Rows(i)("DoctoSD")), 0, oData.Rows(i)("DoctoSD"))
                    oDocEnc.DoctoRA = IIf(IsDBNull(oData.Rows(i)("DoctoRA")), 0, oData.Rows(i)("DoctoRA"))
                    oDocEnc.DoctoRC = IIf(IsDBNull(oData.Rows(i)("DoctoRC")), 0, oData.Rows(i)("DoctoRC"))
                    oDocEnc.DoctoOrigen = IIf(IsDBNull(oData.Rows(i)("DoctoOrigen")), 0, oData.Rows(i)("DoctoOrigen"))
                    oDocEnc.Prioridad = IIf(IsDBNull(oData.Rows(i)("Prioridad")), "", oData.Rows(i)("Prioridad"))
                    ' Definitiva is the only flag with a Boolean default. A null therefore reads
                    ' as not definitive.
                    oDocEnc.Definitiva = IIf(IsDBNull(oData.Rows(i)("Definitiva")), False, oData.Rows(i)("Definitiva"))
                    oDocEnc.FueFaltante = IIf(IsDBNull(oData.Rows(i)("FueFaltante")), "", oData.Rows(i)("FueFaltante"))

                    ' Rows are appended in loop order, so list index i matches DataTable row i.
                    oRedValue.Add(oDocEnc)

                Next
            End If

            Return oRedValue
        Catch ex As Exception
            Dim strError As String
            ' The new message keeps only the original exception's text. The inner exception and
            ' its stack trace are not attached to the exception thrown below.
            strError = String.Format("CLS_DocumentoGeneralDAL.GetEntityObject: {0}", ex.Message)
            Console.WriteLine(strError)
            ' Every failure, whether from building the SQL, executing it or converting a column,
            ' leaves the method as this generic Exception. The partially filled list is never
            ' returned.
            Throw New Exception(strError)
        End Try
    End Function


End Class
End Namespace
