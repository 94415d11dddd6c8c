' Reads and writes payroll receipt rows of the eRecibos book in SQL Server, loads them into
' CLS_ReciboInfo objects, and drives follow-up work on them: building QR codes for processed
' receipts, purging rows that never got a comprobante, and marking rows as processed, cancelled or
' stored. The constructor takes the connection string from global configuration and asks
' CLS_MAESTRA for the book's header table name. The generic reads, Insert, Update(entity), Delete
' and ClaveNominaExists go through that name, while the targeted updates and queries name eRecibos
' directly. Rows are soft-deleted by negating num_doc, and the receipt reads other than
' DepurateTable's filter on num_doc > 0, so a negated row drops out of them. SQL is built as text,
' with free text passed through SqlText and number lists through SqlNumberList.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports System.Text

#End Region

Namespace DataLayer
    ''' <summary>
    ''' State is limited to the connection string and the resolved header table name. Both are set
    ''' during construction, and only the connection string can change later. Each method hands its
    ''' SQL and a connection string to SqlHelper itself. DepurateTable is the only method that also
    ''' uses a transaction object. Most methods catch any failure and throw a new plain Exception
    ''' holding only the original message.
    ''' </summary>
    Public Class CLS_ReciboDAL
#Region " Variables "
        ''' <summary>
        ''' Book name passed to CLS_MAESTRA.GetHeaderTableName in the constructor. DepurateTable's
        ''' dbconf_bloq update also uses the key 'eRecibos', but that query spells it out instead of
        ''' using this constant, so renaming one does not change the other.
        ''' </summary>
        Public Const BookName As String = "eRecibos"
        ''' <summary>
        ''' Header table resolved from BookName. It starts empty and stays empty when the configured
        ''' connection string is blank. In that state the GetEntityObjects overloads throw, Insert,
        ''' Update(entity) and Delete return 0 without running SQL, and ClaveNominaExists builds a
        ''' query with no table name.
        ''' </summary>
        Private HeaderTableName As String = String.Empty
        ''' <summary>
        ''' Backing field for ConnectionString. Some methods read it directly and others go through
        ''' the property, which returns the same value.
        ''' </summary>
        Private m_ConnectionString As String
#End Region
        ''' <summary>
        ''' State is filled only when the global SystemConnectionString is not blank. Otherwise the
        ''' instance keeps an empty connection string and an empty table name. Setting
        ''' ConnectionString afterwards supplies a connection, but the table name stays empty.
        ''' </summary>
        Public Sub New()
            If Not String.IsNullOrWhiteSpace(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString) Then
                Me.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                ' This test is always true on a fresh instance, because the field starts as
                ' String.Empty, so the lookup runs once per construction. A CLS_MAESTRA is created
                ' just for this call and given the same connection string.
                If String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                    Dim MaestraDAL As New CLS_MAESTRA With {.ConnectionString = Me.m_ConnectionString}
                    Me.HeaderTableName = MaestraDAL.GetHeaderTableName(BookName)
                End If
            End If
        End Sub
#Region " Properties "
        ''' <summary>
        ''' Setting this after construction changes where every query runs, but it does not repeat
        ''' the header table lookup. HeaderTableName still reflects the configured database, or
        ''' stays empty.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return Me.m_ConnectionString
            End Get
            Set(ByVal value As String)
                Me.m_ConnectionString = value
            End Set
        End Property
#End Region
        ''' <summary>
        ''' Doubles every single quote so the value can sit inside a '...' literal. O'Neil becomes
        ''' O''Neil, which SQL Server reads back as O'Neil. Nothing comes back as Nothing, which
        ''' String.Format renders as empty text, so the literal becomes ''. Only quotes are changed;
        ''' LIKE wildcards such as % and _ pass through untouched.
        ''' </summary>
        Private Shared Function SqlText(ByVal Value As String) As String
            If Value Is Nothing Then
                Return Nothing
            End If
            Return Value.Replace("'", "''")
        End Function
        ''' <summary>
        ''' Rebuilds a comma-separated list of whole numbers for an IN (...) clause. " 101, '102'
        ''' ,-7" becomes "101,102,-7". Any item that is not a plain integer throws FormatException,
        ''' and so does the empty item left by "" or by a trailing comma as in "1,2,". A value
        ''' outside the Long range throws OverflowException. A thousands separator splits the
        ''' number: "1,000" becomes "1,0". Nothing returns Nothing.
        ''' </summary>
        Private Shared Function SqlNumberList(ByVal Values As String) As String
            If Values Is Nothing Then
                Return Nothing
            End If
            Dim Numbers As New List(Of String)
            For Each Item As String In Values.Split(","c)
                ' The outer Trims are needed because AllowLeadingSign alone does not allow
                ' surrounding whitespace. The second Trim also removes spaces inside the quotes,
                ' as in ' 12 '. This style rejects decimals and exponents, so "3.5" throws.
                ' Writing each number back with the invariant culture keeps the output as plain
                ' digits with an optional minus sign.
                Dim Number As Long = Long.Parse(Item.Trim().Trim("'"c).Trim(), Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture)
                Numbers.Add(Number.ToString(Globalization.CultureInfo.InvariantCulture))
            Next
            Return String.Join(",", Numbers)
        End Function
        ''' <summary>
        ''' Returns True when at least one comprobante qualifies and has been passed to
        ''' BuildAndInsertQRCode, and False when none qualify. An exception from
        ''' BuildAndInsertQRCode ends the loop and propagates, so any comprobantes after it are not
        ''' handled in that call.
        ''' </summary>
        Public Function CreateQrCodesxDates(ByVal FechaInicial As Date, ByVal FechaFinal As Date) As Boolean
            ' The dates reach the query as yyyyMMdd, which the server reads the same whatever its
            ' language or the current culture.
            Dim ComprobanteList As List(Of Dalvatix.CLS_ComprobanteInfo) = Me.GetComprobantesInfoList(FechaInicial.ToString("yyyyMMdd"), FechaFinal.ToString("yyyyMMdd"))
            ' GetComprobantesInfoList returns Nothing rather than an empty list when no rows
            ' match, which is why Nothing is tested before Count.
            If ComprobanteList IsNot Nothing AndAlso ComprobanteList.Count > 0 Then
                For Each Comprobante As Dalvatix.CLS_ComprobanteInfo In ComprobanteList
                    ' A new CLS_QRCodeBAL is created for each comprobante, so nothing built for
                    ' one comprobante is reused for the next.
                    Dim QrDal As New Dalvatix.BusinessLayer.CLS_QRCodeBAL
                    QrDal.BuildAndInsertQRCode(Comprobante)
                Next
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Finds each distinct comprobante pair behind processed receipts paid in the range, then
        ''' loads the full comprobante for each pair. The two dates are spliced into the text as
        ''' quoted literals, so they must already be in a form the server parses;
        ''' CreateQrCodesxDates supplies yyyyMMdd. Returns Nothing when no row matches.
        ''' </summary>
        Private Function GetComprobantesInfoList(ByVal FechaInicial As String, ByVal FechaFinal As String) As List(Of Dalvatix.CLS_ComprobanteInfo)
            Try
                ' Keeps rows with a positive num_doc (not soft-deleted), Procesado = 1, and
                ' IsCanceled NULL or 0. BETWEEN includes both ends. If fechapago holds a time of
                ' day, a bare yyyyMMdd upper bound means midnight at the start of that day, so
                ' later times on the final day fall outside. GROUP BY on the two ids returns each
                ' pair once, even when many receipts share one comprobante.
                Dim SQL As String = "select comprobanteid, comprobantebookid from erecibos where num_doc >0 and procesado = 1 and (iscanceled is  null or iscanceled = 0) and fechapago between '" & FechaInicial & "' and '" & FechaFinal & "' group by comprobanteid, comprobantebookid"
                Dim ComprobanteDT As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(SQL, Me.ConnectionString)
                If ComprobanteDT IsNot Nothing AndAlso ComprobanteDT.Rows.Count > 0 Then
                    Dim ComprobanteList As New List(Of Dalvatix.CLS_ComprobanteInfo)
                    For Each Row As DataRow In ComprobanteDT.Rows
                        Dim ComprobanteDAL As New Dalvatix.BusinessLayer.CLS_ComprobanteBAL()
                        ' Each row gets a new CLS_ComprobanteBAL and a stub holding only the two
                        ' ids, and GetComprobante returns the loaded object. The row values
                        ' convert to the id properties at run time. A NULL id fails that
                        ' conversion, and the failure ends the whole call through the catch.
                        ComprobanteList.Add(ComprobanteDAL.GetComprobante(New Dalvatix.CLS_ComprobanteInfo() With {.Id = Row("comprobanteid"), .ComprobanteBookId = Row("comprobantebookid")}))
                    Next
                    Return ComprobanteList
                End If
            Catch ex As Exception
                ' Wrapping keeps only the text. Callers get a plain System.Exception, without the
                ' original type, stack trace or inner exception, and the same holds for every
                ' catch in this class that rethrows this way.
                Throw New System.Exception(ex.Message)
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Returns the distinct trimmed RFC values of the table in first-seen order. Rows " ABC ",
        ''' "ABC" and "XYZ" give {"ABC", "XYZ"}. A Nothing or empty table gives an empty array,
        ''' never Nothing. A DBNull RFC turns into an empty-string entry. The table must have an RFC
        ''' column, or the lookup throws. List.Contains scans the list for each row, so the cost
        ''' grows with rows times distinct values.
        ''' </summary>
        Public Function GetRFCs(ByVal dt As DataTable) As String()
            Dim RFClist As New List(Of String)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                For Each Row As DataRow In dt.Rows
                    ' The value is trimmed both when it is tested and when it is added, so entries
                    ' that differ only in surrounding spaces collapse into one.
                    If Not RFClist.Contains(Row("RFC").ToString.Trim) Then
                        RFClist.Add(Row("RFC").ToString.Trim)
                    End If
                Next
            End If
            Return RFClist.ToArray
        End Function

        ''' <summary>
        ''' Purges receipt rows that never reached a comprobante and were never processed. It then
        ''' repairs the counters that depend on those rows: the next folio in dbconf_bloq and the
        ''' per-batch totals in the bitacora. The rows are read before the delete because the
        ''' deleted set is needed afterwards to count how many rows each batch lost. Returns True
        ''' when rows were found and deleted, and False when there was nothing to purge.
        ''' </summary>
        Public Function DepurateTable() As Boolean
            ' Only the delete runs on this transaction. The folio update goes through SqlHelper,
            ' and the bitacora updates go through CLS_BitacoraDAL; neither is given this
            ' transaction, and both run after the commit.
            Using Transaction As New LORVAVEX.PROCNASA.DataAccess.CLS_SqlCommandWithTransaction(Me.ConnectionString)
                Try
                    Dim BitacoraInfo As New EntityLayer.CLS_BitacoraInfo
                    Dim BitacoraDAL As New CLS_BitacoraDAL

                    ' Each condition treats NULL and 0 alike. A row counts as orphaned when both
                    ' comprobante ids are NULL or 0 and Procesado is NULL or 0. This select and
                    ' the delete below must keep identical WHERE clauses, otherwise the batch
                    ' counts adjusted later would not match the rows actually removed.
                    Dim SQL As String = "select * from erecibos  where (comprobanteid is null or comprobanteid = 0) and (comprobantebookid is null or comprobantebookid = 0) and (procesado is null or procesado = 0)"
                    Dim dt As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(SQL, Me.ConnectionString)
                    ' When nothing matches, no delete, folio change or bitacora update happens,
                    ' and the method falls through to return False.
                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        SQL = "delete from erecibos  where (comprobanteid is null or comprobanteid = 0) and (comprobantebookid is null or comprobantebookid = 0) and (procesado is null or procesado = 0)"
                        Transaction.ExecuteNonQuery(SQL)
                        ' The commit comes before the folio and bitacora steps, so those steps see
                        ' the rows already gone. Once committed, the delete stays in place
                        ' whatever happens in the later steps.
                        Transaction.CommitTransaction()
                        Transaction.Dispose()

                        ' The variable first holds the query text and is then overwritten with the
                        ' result.
                        Dim Ultimo As Object = " select  max (num_doc) as ultimo from erecibos"
                        ' IIf evaluates all of its arguments, so the scalar query runs twice: once
                        ' for the null test and once for the value. An empty table gives NULL for
                        ' max, which becomes 0; otherwise the current highest num_doc is kept, for
                        ' example 120.
                        Ultimo = IIf(IsDBNull(LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Ultimo, Me.ConnectionString)), 0, LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Ultimo, Me.ConnectionString))

                        ' Sets the next folio to one past the highest remaining num_doc: 120 gives
                        ' '121', and an empty table gives '1'. Ultimo is an Object, so the + 1 is
                        ' resolved at run time. This String.Format has no placeholders and returns
                        ' the concatenated text unchanged.
                        Dim sqlbloq As String = String.Format("Update dbconf_bloq set fol_act = '" & (Ultimo + 1) & "' where des_bloq = 'eRecibos'")
                        LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sqlbloq, Me.ConnectionString)

                        ' ToTable(True, "IdBitacora") builds a one-column table of the distinct
                        ' batch ids among the purged rows. Select() with no filter returns all of
                        ' its rows, so each affected batch is visited exactly once.
                        For Each Row As DataRow In dt.DefaultView.ToTable(True, "IdBitacora").Select
                            Dim Idbitacora As Integer = Row("Idbitacora")
                            ' Loads the current bitacora entry for this batch. The adjustments
                            ' below are applied to that fresh copy and then written back.
                            BitacoraInfo = BitacoraDAL.GetentityObject(Idbitacora)
                            Dim RFCs() As String = Me.GetRFCs(dt)
                            ' Selects the purged rows of this batch. The filter compares the
                            ' column with a quoted number, which the DataTable expression engine
                            ' converts to the column's type. The length of the result is how many
                            ' rows this batch lost.
                            Dim RecibosProcesado As DataRow() = dt.Select("Idbitacora = '" & Idbitacora & "'")
                            With BitacoraInfo
                                ' NumRecibos is reset to the generated count when that count is
                                ' positive, and to 0 otherwise. NumRegistros then drops by the
                                ' number of purged rows. Example: generated 8, registros 10 and 2
                                ' purged gives NumRecibos 8, NumRegistros 8, and Completo True
                                ' with HasError cleared.
                                If .NumRecinosGenerados > 0 Then
                                    .NumRecibos = .NumRecinosGenerados
                                Else
                                    .NumRecibos = 0
                                End If
                                .NumRegistros -= RecibosProcesado.Length
                                ' A generated count of 0 also makes this true, since NumRecibos is
                                ' then 0 as well. Only a negative generated count leaves Completo
                                ' and HasError as they were.
                                If .NumRecibos = .NumRecinosGenerados Then
                                    .Completo = True
                                    .HasError = False
                                End If
                            End With
                            ' Each affected batch is written back with its own Update call, one
                            ' batch per loop pass.
                            BitacoraDAL.Update(BitacoraInfo)
                        Next
                        Return True
                    End If
                Catch ex As Exception
                    Transaction.RollBackTransaction()
                    Transaction.Dispose()
                    Throw New System.Exception(ex.Message)
                End Try
            End Using
            Return False
        End Function
        ''' <summary>
        ''' Loads every non-deleted row of the header table and maps each one through the DataRow
        ''' overload. Returns Nothing, not an empty list, when no rows match, so callers must test
        ''' for Nothing. When the header table name is blank it throws an exception whose message
        ''' mentions the connection string; the catch below rethrows it with the same text.
        ''' </summary>
        Public Function GetEntityObjects() As List(Of EntityLayer.CLS_ReciboInfo)
            Dim entityList As List(Of EntityLayer.CLS_ReciboInfo) = Nothing
            Try
                If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                    Dim entityInfoList As New List(Of EntityLayer.CLS_ReciboInfo)
                    ' There is no paging or ORDER BY, so time and memory grow with the table, and
                    ' the list follows whatever order the server returns.
                    Dim sqlCommand As String = String.Format("select * from {0} where Num_doc > 0", Me.HeaderTableName)
                    Dim dt As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sqlCommand, Me.m_ConnectionString)
                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        For Each row As DataRow In dt.Rows
                            entityInfoList.Add(Me.GetEntityObjects(row))
                        Next
                        entityList = entityInfoList
                    End If
                Else
                    Throw New System.Exception("No recibi el string de conexion.")
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return entityList
        End Function
        ''' <summary>
        ''' Copies each column into the matching property when the value is present and is not blank
        ''' text; otherwise the property keeps the default CLS_ReciboInfo gives it. Every column
        ''' named here must exist in the row, so a table missing any one of them makes the whole
        ''' mapping throw. The values are Objects, so each CType applies run-time VB conversion
        ''' rules.
        ''' </summary>
        Public Function GetEntityObjects(ByVal Row As DataRow) As EntityLayer.CLS_ReciboInfo
            Dim recibo As EntityLayer.CLS_ReciboInfo = Nothing
            Try
                recibo = New EntityLayer.CLS_ReciboInfo
                With recibo
                    ' IsDBNull here overlaps with the check in IsValid2Continue, which adds the
                    ' blank-text test. An empty or all-space string leaves the property unset,
                    ' while a numeric 0 still reads as "0" and is copied.
                    If Not IsDBNull(Row("Antiguedad")) AndAlso Me.IsValid2Continue("Antiguedad", Row) Then .Antiguedad = CType(Row("Antiguedad"), String)
                    If Not IsDBNull(Row("Banco")) AndAlso Me.IsValid2Continue("Banco", Row) Then .Banco = CType(Row("Banco"), String)
                    If Not IsDBNull(Row("Calle")) AndAlso Me.IsValid2Continue("Calle", Row) Then .Calle = CType(Row("Calle"), String)
                    If Not IsDBNull(Row("CLABE")) AndAlso Me.IsValid2Continue("CLABE", Row) Then .CLABE = CType(Row("CLABE"), String)
                    If Not IsDBNull(Row("Clave")) AndAlso Me.IsValid2Continue("Clave", Row) Then .Clave = CType(Row("Clave"), String)
                    If Not IsDBNull(Row("CodigoPostal")) AndAlso Me.IsValid2Continue("CodigoPostal", Row) Then .CodigoPostal = CType(Row("CodigoPostal"), String)
                    If Not IsDBNull(Row("Colonia")) AndAlso Me.IsValid2Continue("Colonia", Row) Then .Colonia = CType(Row("Colonia"), String)
                    If Not IsDBNull(Row("Concepto")) AndAlso Me.IsValid2Continue("Concepto", Row) Then .Concepto = CType(Row("Concepto"), String)
                    If Not IsDBNull(Row("CURP")) AndAlso Me.IsValid2Continue("CURP", Row) Then .CURP = CType(Row("CURP"), String)
                    If Not IsDBNull(Row("Departamento")) AndAlso Me.IsValid2Continue("Departamento", Row) Then .Departamento = CType(Row("Departamento"), String)
                    If Not IsDBNull(Row("DescuentoIncapacidad")) AndAlso Me.IsValid2Continue("DescuentoIncapacidad", Row) Then .DescuentoIncapacidad = CType(Row("DescuentoIncapacidad"), Decimal)
                    If Not IsDBNull(Row("DiasHorasExtra")) AndAlso Me.IsValid2Continue("DiasHorasExtra", Row) Then .DiasHorasExtra = CType(Row("DiasHorasExtra"), Integer)
                    If Not IsDBNull(Row("DiasIncapacidad")) AndAlso Me.IsValid2Continue("DiasIncapacidad", Row) Then .DiasIncapacidad = CType(Row("DiasIncapacidad"), Decimal)
                    If Not IsDBNull(Row("Email")) AndAlso Me.IsValid2Continue("Email", Row) Then .Email = CType(Row("Email"), String)
                    If Not IsDBNull(Row("Estado")) AndAlso Me.IsValid2Continue("Estado", Row) Then .Estado = CType(Row("Estado"), String)
                    ' CType to Date keeps a DateTime value as it is. If the column holds text, the
                    ' string is parsed with the current culture, so the same text can give
                    ' different dates on machines with different settings.
                    If Not IsDBNull(Row("FechaFinalPago")) AndAlso Me.IsValid2Continue("FechaFinalPago", Row) Then .FechaFinalPago = CType(Row("FechaFinalPago"), Date)
                    If Not IsDBNull(Row("FechaInicialPago")) AndAlso Me.IsValid2Continue("FechaInicialPago", Row) Then .FechaInicialPago = CType(Row("FechaInicialPago"), Date)
                    If Not IsDBNull(Row("FechaInicioRelLaboral")) AndAlso Me.IsValid2Continue("FechaInicioRelLaboral", Row) Then .FechaInicioRelLaboral = CType(Row("FechaInicioRelLaboral"), Date)
                    If Not IsDBNull(Row("FechaPago")) AndAlso Me.IsValid2Continue("FechaPago", Row) Then .FechaPago = CType(Row("FechaPago"), Date)
                    If Not IsDBNull(Row("HorasExtra")) AndAlso Me.IsValid2Continue("HorasExtra", Row) Then .HorasExtra = CType(Row("HorasExtra"), Integer)
                    If Not IsDBNull(Row("ImporteExento")) AndAlso Me.IsValid2Continue("ImporteExento", Row) Then .ImporteExento = CType(Row("ImporteExento"), Decimal)
                    If Not IsDBNull(Row("ImporteGravado")) AndAlso Me.IsValid2Continue("ImporteGravado", Row) Then .ImporteGravado = CType(Row("ImporteGravado"), Decimal)
                    If Not IsDBNull(Row("ImportePagadoHorasExtra")) AndAlso Me.IsValid2Continue("ImportePagadoHorasExtra", Row) Then .ImportePagadoHorasExtra = CType(Row("ImportePagadoHorasExtra"), Decimal)
                    ' CType to Integer rounds a fractional value half to even, so 2.5 becomes 2
                    ' and 3.5 becomes 4. A value beyond the Integer range throws
                    ' OverflowException, which ends the mapping through the catch.
                    If Not IsDBNull(Row("IVAImporte")) AndAlso Me.IsValid2Continue("IVAImporte", Row) Then .IVAImporte = CType(Row("IVAImporte"), Integer)
                    If Not IsDBNull(Row("Localidad")) AndAlso Me.IsValid2Continue("Localidad", Row) Then .Localidad = CType(Row("Localidad"), String)
                    If Not IsDBNull(Row("Moneda")) AndAlso Me.IsValid2Continue("Moneda", Row) Then .Moneda = CType(Row("Moneda"), String)
                    If Not IsDBNull(Row("Municipio")) AndAlso Me.IsValid2Continue("Municipio", Row) Then .Municipio = CType(Row("Municipio"), String)
                    If Not IsDBNull(Row("NoControl")) AndAlso Me.IsValid2Continue("NoControl", Row) Then .NoControl = CType(Row("NoControl"), Integer)
                    If Not IsDBNull(Row("NoExterior")) AndAlso Me.IsValid2Continue("NoExterior", Row) Then .NoExterior = CType(Row("NoExterior"), String)
                    If Not IsDBNull(Row("NoInterior")) AndAlso Me.IsValid2Continue("NoInterior", Row) Then .NoInterior = CType(Row("NoInterior"), String)
                    If Not IsDBNull(Row("NumDiasPagados")) AndAlso Me.IsValid2Continue("NumDiasPagados", Row) Then .NumDiasPagados = CType(Row("NumDiasPagados"), Decimal)
                    If Not IsDBNull(Row("NumEmpleado")) AndAlso Me.IsValid2Continue("NumEmpleado", Row) Then .NumEmpleado = CType(Row("NumEmpleado"), String)
                    If Not IsDBNull(Row("NumSeguridadSocial")) AndAlso Me.IsValid2Continue("NumSeguridadSocial", Row) Then .NumSeguridadSocial = CType(Row("NumSeguridadSocial"), String)
                    If Not IsDBNull(Row("Pais")) AndAlso Me.IsValid2Continue("Pais", Row) Then .Pais = CType(Row("Pais"), String)
                    If Not IsDBNull(Row("PeriodicidadPago")) AndAlso Me.IsValid2Continue("PeriodicidadPago", Row) Then .PeriodicidadPago = CType(Row("PeriodicidadPago"), String)
                    If Not IsDBNull(Row("Puesto")) AndAlso Me.IsValid2Continue("Puesto", Row) Then .Puesto = CType(Row("Puesto"), String)
                    If Not IsDBNull(Row("RazonSocial")) AndAlso Me.IsValid2Continue("RazonSocial", Row) Then .RazonSocial = CType(Row("RazonSocial"), String)
                    If Not IsDBNull(Row("Referencia")) AndAlso Me.IsValid2Continue("Referencia", Row) Then .Referencia = CType(Row("Referencia"), String)
                    If Not IsDBNull(Row("RegistroPatronal")) AndAlso Me.IsValid2Continue("RegistroPatronal", Row) Then .RegistroPatronal = CType(Row("RegistroPatronal"), String)
                    If Not IsDBNull(Row("RFC")) AndAlso Me.IsValid2Continue("RFC", Row) Then .RFC = CType(Row("RFC"), String)
                    If Not IsDBNull(Row("RiesgoPuesto")) AndAlso Me.IsValid2Continue("RiesgoPuesto", Row) Then .RiesgoPuesto = CType(Row("RiesgoPuesto"), String)
                    If Not IsDBNull(Row("SalarioBaseCotApor")) AndAlso Me.IsValid2Continue("SalarioBaseCotApor", Row) Then .SalarioBaseCotApor = CType(Row("SalarioBaseCotApor"), Decimal)
                    If Not IsDBNull(Row("SalarioDiarioIntegrado")) AndAlso Me.IsValid2Continue("SalarioDiarioIntegrado", Row) Then .SalarioDiarioIntegrado = CType(Row("SalarioDiarioIntegrado"), Decimal)
                    If Not IsDBNull(Row("Serie")) AndAlso Me.IsValid2Continue("Serie", Row) Then .Serie = CType(Row("Serie"), String)
                    If Not IsDBNull(Row("Subtotal")) AndAlso Me.IsValid2Continue("Subtotal", Row) Then .Subtotal = CType(Row("Subtotal"), Decimal)
                    If Not IsDBNull(Row("Sucursal")) AndAlso Me.IsValid2Continue("Sucursal", Row) Then .Sucursal = CType(Row("Sucursal"), Integer)
                    If Not IsDBNull(Row("TipoContrato")) AndAlso Me.IsValid2Continue("TipoContrato", Row) Then .TipoContrato = CType(Row("TipoContrato"), String)
                    If Not IsDBNull(Row("TipodeCambio")) AndAlso Me.IsValid2Continue("TipodeCambio", Row) Then .TipodeCambio = CType(Row("TipodeCambio"), Integer)
                    If Not IsDBNull(Row("TipoHorasExtra")) AndAlso Me.IsValid2Continue("TipoHorasExtra", Row) Then .TipoHorasExtra = CType(Row("TipoHorasExtra"), String)
                    If Not IsDBNull(Row("TipoIncapacidad")) AndAlso Me.IsValid2Continue("TipoIncapacidad", Row) Then .TipoIncapacidad = CType(Row("TipoIncapacidad"), Integer)
                    If Not IsDBNull(Row("TipoJornada")) AndAlso Me.IsValid2Continue("TipoJornada", Row) Then .TipoJornada = CType(Row("TipoJornada"), String)
                    If Not IsDBNull(Row("TipoMovimiento")) AndAlso Me.IsValid2Continue("TipoMovimiento", Row) Then .TipoMovimiento = CType(Row("TipoMovimiento"), String)
                    If Not IsDBNull(Row("TipoPercepcion_Deduccion")) AndAlso Me.IsValid2Continue("TipoPercepcion_Deduccion", Row) Then .TipoPercepcion_Deduccion = CType(Row("TipoPercepcion_Deduccion"), String)
                    If Not IsDBNull(Row("TipoRegimen")) AndAlso Me.IsValid2Continue("TipoRegimen", Row) Then .TipoRegimen = CType(Row("TipoRegimen"), String)
                    If Not IsDBNull(Row("Total")) AndAlso Me.IsValid2Continue("Total", Row) Then .Total = CType(Row("Total"), Decimal)
                    If Not IsDBNull(Row("IdOperation")) AndAlso Me.IsValid2Continue("IdOperation", Row) Then .IdOperation = CType(Row("IdOperation"), Integer)
                    If Not IsDBNull(Row("Folio")) AndAlso Me.IsValid2Continue("Folio", Row) Then .Folio = CType(Row("Folio"), String)
                    If Not IsDBNull(Row("Procesado")) AndAlso Me.IsValid2Continue("Procesado", Row) Then .Procesado = CType(Row("Procesado"), Integer)
                    If Not IsDBNull(Row("IdBitacora")) AndAlso Me.IsValid2Continue("IdBitacora", Row) Then .IdBitacora = CType(Row("IdBitacora"), Integer)
                    If Not IsDBNull(Row("ErrorMessage")) AndAlso Me.IsValid2Continue("ErrorMessage", Row) Then .ErrorMessage = CType(Row("ErrorMessage"), String)
                    If Not IsDBNull(Row("MetodoPago")) AndAlso Me.IsValid2Continue("MetodoPago", Row) Then .MetodoPago = CType(Row("MetodoPago"), String)
                    If Not IsDBNull(Row("CondicionesDePago")) AndAlso Me.IsValid2Continue("CondicionesDePago", Row) Then .CondicionesDePago = CType(Row("CondicionesDePago"), String)
                    If Not IsDBNull(Row("FormaPago")) AndAlso Me.IsValid2Continue("FormaPago", Row) Then .FormaPago = CType(Row("FormaPago"), String)
                    If Not IsDBNull(Row("ClaveNomina")) AndAlso Me.IsValid2Continue("ClaveNomina", Row) Then .ClaveNomina = CType(Row("ClaveNomina"), String)
                    If Not IsDBNull(Row("ConceptoPago")) AndAlso Me.IsValid2Continue("ConceptoPago", Row) Then .ConceptoPago = CType(Row("ConceptoPago"), String)
                    If Not IsDBNull(Row("ComprobanteId")) AndAlso Me.IsValid2Continue("ComprobanteId", Row) Then .ComprobanteId = CType(Row("ComprobanteId"), Integer)
                    If Not IsDBNull(Row("ComprobanteBookId")) AndAlso Me.IsValid2Continue("ComprobanteBookId", Row) Then .ComprobanteBookId = CType(Row("ComprobanteBookId"), Integer)
                    ' CType to Boolean turns a bit value into True or False. A numeric value
                    ' converts with nonzero as True and 0 as False.
                    If Not IsDBNull(Row("IsCanceled")) AndAlso Me.IsValid2Continue("IsCanceled", Row) Then .IsCanceled = CType(Row("IsCanceled"), Boolean)
                    If Not IsDBNull(Row("Series_Folios")) AndAlso Me.IsValid2Continue("Series_Folios", Row) Then .Series_Folios = CType(Row("Series_Folios"), String)
                    If Not IsDBNull(Row("IsInGuardata")) AndAlso Me.IsValid2Continue("IsInGuardata", Row) Then .IsInGuardata = CType(Row("IsInGuardata"), Boolean)
                    ' Converting a Decimal value to Double can lose digits beyond about fifteen
                    ' significant figures.
                    If Not IsDBNull(Row("EncExtraNumerico1")) AndAlso Me.IsValid2Continue("EncExtraNumerico1", Row) Then .EncExtraNumerico1 = CType(Row("EncExtraNumerico1"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico2")) AndAlso Me.IsValid2Continue("EncExtraNumerico2", Row) Then .EncExtraNumerico2 = CType(Row("EncExtraNumerico2"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico3")) AndAlso Me.IsValid2Continue("EncExtraNumerico3", Row) Then .EncExtraNumerico3 = CType(Row("EncExtraNumerico3"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico4")) AndAlso Me.IsValid2Continue("EncExtraNumerico4", Row) Then .EncExtraNumerico4 = CType(Row("EncExtraNumerico4"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico5")) AndAlso Me.IsValid2Continue("EncExtraNumerico5", Row) Then .EncExtraNumerico5 = CType(Row("EncExtraNumerico5"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico6")) AndAlso Me.IsValid2Continue("EncExtraNumerico6", Row) Then .EncExtraNumerico6 = CType(Row("EncExtraNumerico6"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico7")) AndAlso Me.IsValid2Continue("EncExtraNumerico7", Row) Then .EncExtraNumerico7 = CType(Row("EncExtraNumerico7"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico8")) AndAlso Me.IsValid2Continue("EncExtraNumerico8", Row) Then .EncExtraNumerico8 = CType(Row("EncExtraNumerico8"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico9")) AndAlso Me.IsValid2Continue("EncExtraNumerico9", Row) Then .EncExtraNumerico9 = CType(Row("EncExtraNumerico9"), Double)
                    If Not IsDBNull(Row("EncExtraNumerico10")) AndAlso Me.IsValid2Continue("EncExtraNumerico10", Row) Then .EncExtraNumerico10 = CType(Row("EncExtraNumerico10"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico1")) AndAlso Me.IsValid2Continue("DetExtraNumerico1", Row) Then .DetExtraNumerico1 = CType(Row("DetExtraNumerico1"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico2")) AndAlso Me.IsValid2Continue("DetExtraNumerico2", Row) Then .DetExtraNumerico2 = CType(Row("DetExtraNumerico2"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico3")) AndAlso Me.IsValid2Continue("DetExtraNumerico3", Row) Then .DetExtraNumerico3 = CType(Row("DetExtraNumerico3"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico4")) AndAlso Me.IsValid2Continue("DetExtraNumerico4", Row) Then .DetExtraNumerico4 = CType(Row("DetExtraNumerico4"), String)
                    If Not IsDBNull(Row("DetExtraNumerico5")) AndAlso Me.IsValid2Continue("DetExtraNumerico5", Row) Then .DetExtraNumerico5 = CType(Row("DetExtraNumerico5"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico6")) AndAlso Me.IsValid2Continue("DetExtraNumerico6", Row) Then .DetExtraNumerico6 = CType(Row("DetExtraNumerico6"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico7")) AndAlso Me.IsValid2Continue("DetExtraNumerico7", Row) Then .DetExtraNumerico7 = CType(Row("DetExtraNumerico7"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico8")) AndAlso Me.IsValid2Continue("DetExtraNumerico8", Row) Then .DetExtraNumerico8 = CType(Row("DetExtraNumerico8"), Double)
                    If Not IsDBNull(Row("DetExtraNumerico9")) AndAlso Me.IsValid2Continue("DetExtraNumerico9", Row) Then .DetExtraNumerico9 = CType(Row("DetExtraNumerico9"), String)
                    If Not IsDBNull(Row("DetExtraNumerico10")) AndAlso Me.IsValid2Continue("DetExtraNumerico10", Row) Then .DetExtraNumerico10 = CType(Row("DetExtraNumerico10"), Double)
                    If Not IsDBNull(Row("EncObservaciones1")) AndAlso Me.IsValid2Continue("EncObservaciones1", Row) Then .EncObservaciones1 = CType(Row("EncObservaciones1"), String)
                    If Not IsDBNull(Row("EncObservaciones2")) AndAlso Me.IsValid2Continue("EncObservaciones2", Row) Then .EncObservaciones2 = CType(Row("EncObservaciones2"), String)
                    If Not IsDBNull(Row("EncObservaciones3")) AndAlso Me.IsValid2Continue("EncObservaciones3", Row) Then .EncObservaciones3 = CType(Row("EncObservaciones3"), String)
                    If Not IsDBNull(Row("EncObservaciones4")) AndAlso Me.IsValid2Continue("EncObservaciones4", Row) Then .EncObservaciones4 = CType(Row("EncObservaciones4"), String)
                    If Not IsDBNull(Row("EncObservaciones5")) AndAlso Me.IsValid2Continue("EncObservaciones5", Row) Then .EncObservaciones5 = CType(Row("EncObservaciones5"), String)
                    If Not IsDBNull(Row("EncObservaciones6")) AndAlso Me.IsValid2Continue("EncObservaciones6", Row) Then .EncObservaciones6 = CType(Row("EncObservaciones6"), String)
                    If Not IsDBNull(Row("EncObservaciones7")) AndAlso Me.IsValid2Continue("EncObservaciones7", Row) Then .EncObservaciones7 = CType(Row("EncObservaciones7"), String)
                    If Not IsDBNull(Row("EncObservaciones8")) AndAlso Me.IsValid2Continue("EncObservaciones8", Row) Then .EncObservaciones8 = CType(Row("EncObservaciones8"), String)
                    If Not IsDBNull(Row("EncObservaciones9")) AndAlso Me.IsValid2Continue("EncObservaciones9", Row) Then .EncObservaciones9 = CType(Row("EncObservaciones9"), String)
                    If Not IsDBNull(Row("EncObservaciones10")) AndAlso Me.IsValid2Continue("EncObservaciones10", Row) Then .EncObservaciones10 = CType(Row("EncObservaciones10"), String)
                    If Not IsDBNull(Row("DetObservaciones1")) AndAlso Me.IsValid2Continue("DetObservaciones1", Row) Then .DetObservaciones1 = CType(Row("DetObservaciones1"), String)
                    If Not IsDBNull(Row("DetObservaciones2")) AndAlso Me.IsValid2Continue("DetObservaciones2", Row) Then .DetObservaciones2 = CType(Row("DetObservaciones2"), String)
                    If Not IsDBNull(Row("DetObservaciones3")) AndAlso Me.IsValid2Continue("DetObservaciones3", Row) Then .DetObservaciones3 = CType(Row("DetObservaciones3"), String)
                    If Not IsDBNull(Row("DetObservaciones4")) AndAlso Me.IsValid2Continue("DetObservaciones4", Row) Then .DetObservaciones4 = CType(Row("DetObservaciones4"), String)
                    If Not IsDBNull(Row("DetObservaciones5")) AndAlso Me.IsValid2Continue("DetObservaciones5", Row) Then .DetObservaciones5 = CType(Row("DetObservaciones5"), String)
                    If Not IsDBNull(Row("DetObservaciones6")) AndAlso Me.IsValid2Continue("DetObservaciones6", Row) Then .DetObservaciones6 = CType(Row("DetObservaciones6"), String)
                    If Not IsDBNull(Row("DetObservaciones7")) AndAlso Me.IsValid2Continue("DetObservaciones7", Row) Then .DetObservaciones7 = CType(Row("DetObservaciones7"), String)
                    If Not IsDBNull(Row("DetObservaciones8")) AndAlso Me.IsValid2Continue("DetObservaciones8", Row) Then .DetObservaciones8 = CType(Row("DetObservaciones8"), String)
                    If Not IsDBNull(Row("DetObservaciones9")) AndAlso Me.IsValid2Continue("DetObservaciones9", Row) Then .DetObservaciones9 = CType(Row("DetObservaciones9"), String)
                    If Not IsDBNull(Row("DetObservaciones10")) AndAlso Me.IsValid2Continue("DetObservaciones10", Row) Then .DetObservaciones10 = CType(Row("DetObservaciones10"), String)

                    If Not IsDBNull(Row("espirit_empresa")) AndAlso Me.IsValid2Continue("espirit_empresa", Row) Then .espirit_empresa = CType(Row("espirit_empresa"), String)
                    If Not IsDBNull(Row("espirit_sucursal")) AndAlso Me.IsValid2Continue("espirit_sucursal", Row) Then .espirit_sucursal = CType(Row("espirit_sucursal"), String)
                    If Not IsDBNull(Row("espirit_tiponomina")) AndAlso Me.IsValid2Continue("espirit_tiponomina", Row) Then .espirit_tiponomina = CType(Row("espirit_tiponomina"), String)
                    If Not IsDBNull(Row("espirit_periodo")) AndAlso Me.IsValid2Continue("espirit_periodo", Row) Then .espirit_periodo = CType(Row("espirit_periodo"), String)

                End With
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return recibo
        End Function
        ''' <summary>
        ''' Loads rows the same way as the parameterless overload, limited to one batch id. Overload
        ''' choice matters: an Integer argument selects this list-returning version, while an
        ''' argument typed Object, such as a value read straight from a DataRow, selects the
        ''' DataTable version below.
        ''' </summary>
        Public Function GetEntityObjects(ByVal IdBitacora As Integer) As List(Of EntityLayer.CLS_ReciboInfo)
            Dim entityList As List(Of EntityLayer.CLS_ReciboInfo) = Nothing
            Try
                If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                    ' The id is an Integer, so it is formatted into the SQL as plain digits.
                    Dim sqlCommand As String = String.Format("Select * from {0} where IdBitacora = {1} and num_doc >0", Me.HeaderTableName, IdBitacora)
                    Dim dt As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sqlCommand, Me.m_ConnectionString)
                    ' An empty result leaves entityList as Nothing, the same contract as the
                    ' parameterless overload.
                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        Dim entityInfoList As New List(Of EntityLayer.CLS_ReciboInfo)
                        For Each row As DataRow In dt.Rows
                            entityInfoList.Add(Me.GetEntityObjects(row))
                        Next
                        entityList = entityInfoList
                    End If
                Else
                    Throw New System.Exception("No recibi el el string de conexion")
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return entityList
        End Function
        ''' <summary>
        ''' Returns the raw rows of one batch instead of mapped objects, or Nothing when none match.
        ''' The id goes into the text through its ToString, unquoted, so its text must be a number;
        ''' a string argument works only when its text is digits.
        ''' </summary>
        Public Function GetEntityObjects(ByVal IdBitacora As Object) As DataTable
            Dim Reader As DataTable = Nothing
            Try
                If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                    Dim sqlCommand As String = String.Format("Select * from {0} where IdBitacora = {1} and num_doc >0", Me.HeaderTableName, IdBitacora)
                    Dim dt As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sqlCommand, Me.m_ConnectionString)
                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        Reader = dt
                    End If
                Else
                    Throw New System.Exception("No recibi el el string de conexion")
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return Reader
        End Function
        ''' <summary>
        ''' Builds a list of column name, text value and field type from the entity and passes it to
        ''' InsertinBook with the header table name and Nothing as the third argument. Returns
        ''' InsertinBook's result, or 0 without touching the database when the entity is Nothing or
        ''' the table name is blank. The columns here, in Update(entity) and in
        ''' GetEntityObjects(Row) are three separate lists, so a new column has to be added to each
        ''' of them.
        ''' </summary>
        Public Function Insert(ByVal m_ReciboInfo As EntityLayer.CLS_ReciboInfo) As Integer
            Dim Result As Integer = 0
            Try
                If Not m_ReciboInfo Is Nothing Then
                    With m_ReciboInfo
                        Dim fieldValuesList As New List(Of CLS_FieldValues)
                        fieldValuesList.Add(New CLS_FieldValues("Antiguedad", CType(.Antiguedad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Banco", .Banco, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Calle", .Calle, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CLABE", .CLABE, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Clave", .Clave, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CodigoPostal", .CodigoPostal, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Colonia", .Colonia, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Concepto", .Concepto, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CURP", .CURP, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Departamento", .Departamento, ModEnums.FieldType.Varchar))
                        ' Numbers and dates are turned into text with CType, which uses the
                        ' current culture. Decimal 1234.5 becomes "1234,5" under a culture with a
                        ' comma decimal separator. A Date becomes the short date pattern, with the
                        ' time appended unless it is midnight. How that text is read back depends
                        ' on InsertinBook and on the field type given.
                        fieldValuesList.Add(New CLS_FieldValues("DescuentoIncapacidad", CType(.DescuentoIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DiasHorasExtra", CType(.DiasHorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DiasIncapacidad", CType(.DiasIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Email", .Email, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Estado", .Estado, ModEnums.FieldType.Varchar))
                        ' If the entity leaves a Date property at its default value, that value is
                        ' still sent as text, not as NULL.
                        fieldValuesList.Add(New CLS_FieldValues("FechaFinalPago", CType(.FechaFinalPago, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("FechaInicialPago", CType(.FechaInicialPago, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("FechaInicioRelLaboral", CType(.FechaInicioRelLaboral, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("FechaPago", CType(.FechaPago, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("HorasExtra", CType(.HorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ImporteExento", CType(.ImporteExento, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ImporteGravado", CType(.ImporteGravado, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ImportePagadoHorasExtra", CType(.ImportePagadoHorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("IVAImporte", .IVAImporte, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Localidad", .Localidad, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Moneda", .Moneda, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Municipio", .Municipio, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NoControl", .NoControl, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NoExterior", .NoExterior, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NoInterior", .NoInterior, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NumDiasPagados", .NumDiasPagados, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("NumEmpleado", .NumEmpleado, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NumSeguridadSocial", .NumSeguridadSocial, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Pais", .Pais, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("PeriodicidadPago", .PeriodicidadPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Puesto", .Puesto, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RazonSocial", .RazonSocial, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Referencia", .Referencia, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RegistroPatronal", .RegistroPatronal, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RFC", .RFC, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RiesgoPuesto", .RiesgoPuesto, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("SalarioBaseCotApor", CType(.SalarioBaseCotApor, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("SalarioDiarioIntegrado", CType(.SalarioDiarioIntegrado, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Serie", .Serie, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Subtotal", CType(.Subtotal, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Sucursal", CType(.Sucursal, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("TipoContrato", .TipoContrato, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipodeCambio", CType(.TipodeCambio, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoHorasExtra", .TipoHorasExtra, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoIncapacidad", CType(.TipoIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("TipoJornada", .TipoJornada, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoMovimiento", .TipoMovimiento, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoPercepcion_Deduccion", .TipoPercepcion_Deduccion, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoRegimen", .TipoRegimen, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Total", CType(.Total, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Folio", .Folio, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("IdOperation", .IdOperation, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Procesado", CType(.Procesado, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("IdBitacora", CType(.IdBitacora, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ErrorMessage", .ErrorMessage, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("MetodoPago", .MetodoPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CondicionesDePago", .CondicionesDePago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("FormaPago", .FormaPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("ClaveNomina", .ClaveNomina, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("ConceptoPago", .ConceptoPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("ComprobanteId", CType(.ComprobanteId, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ComprobanteBookId", CType(.ComprobanteBookId, String), ModEnums.FieldType.Int))
                        ' Booleans go out as 1 or 0. IIf returns an Object, and CType then turns
                        ' it into "1" or "0".
                        fieldValuesList.Add(New CLS_FieldValues("IsCanceled", CType(IIf(.IsCanceled, 1, 0), String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Series_Folios", .Series_Folios, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("IsInGuardata", CType(IIf(.IsInGuardata, 1, 0), String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico1", CType(.EncExtraNumerico1, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico2", CType(.EncExtraNumerico2, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico3", CType(.EncExtraNumerico3, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico4", CType(.EncExtraNumerico4, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico5", CType(.EncExtraNumerico5, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico6", CType(.EncExtraNumerico6, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico7", CType(.EncExtraNumerico7, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico8", CType(.EncExtraNumerico8, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico9", CType(.EncExtraNumerico9, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico10", CType(.EncExtraNumerico10, String), ModEnums.FieldType.Int))

                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico1", CType(.DetExtraNumerico1, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico2", CType(.DetExtraNumerico2, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico3", CType(.DetExtraNumerico3, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico4", CType(.DetExtraNumerico4, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico5", CType(.DetExtraNumerico5, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico6", CType(.DetExtraNumerico6, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico7", CType(.DetExtraNumerico7, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico8", CType(.DetExtraNumerico8, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico9", CType(.DetExtraNumerico9, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico10", CType(.DetExtraNumerico10, String), ModEnums.FieldType.Int))

                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones1", CType(.EncObservaciones1, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones2", CType(.EncObservaciones2, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones3", CType(.EncObservaciones3, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones4", CType(.EncObservaciones4, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones5", CType(.EncObservaciones5, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones6", CType(.EncObservaciones6, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones7", CType(.EncObservaciones7, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones8", CType(.EncObservaciones8, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones9", CType(.EncObservaciones9, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones10", CType(.EncObservaciones10, String), ModEnums.FieldType.Varchar))

                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones1", CType(.DetObservaciones1, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones2", CType(.DetObservaciones2, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones3", CType(.DetObservaciones3, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones4", CType(.DetObservaciones4, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones5", CType(.DetObservaciones5, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones6", CType(.DetObservaciones6, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones7", CType(.DetObservaciones7, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones8", CType(.DetObservaciones8, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones9", CType(.DetObservaciones9, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones10", CType(.DetObservaciones10, String), ModEnums.FieldType.Varchar))

                        fieldValuesList.Add(New CLS_FieldValues("espirit_empresa", CType(.espirit_empresa, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("espirit_sucursal", CType(.espirit_sucursal, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("espirit_tiponomina", CType(.espirit_tiponomina, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("espirit_periodo", CType(.espirit_periodo, String), ModEnums.FieldType.Varchar))

                        ' The list is built even when the table name is blank; in that case it is
                        ' simply discarded and Result stays 0.
                        If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                            Result = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(Me.HeaderTableName, fieldValuesList, Nothing, Me.ConnectionString)
                        End If
                    End With
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return Result
        End Function
        ''' <summary>
        ''' Writes the entity's columns to the row identified by its Id, through UpdateinBook.
        ''' Returns UpdateinBook's result, or 0 when the entity is Nothing or the table name is
        ''' blank. The list has a ComprobanteBookId entry but no ComprobanteId entry, so this call
        ''' does not send the comprobante id. Update(ComprobanteId, ...) below sets that id together
        ''' with Procesado.
        ''' </summary>
        Public Function Update(ByVal m_ReciboInfo As EntityLayer.CLS_ReciboInfo) As Integer
            Dim Result As Integer = 0
            Try
                If Not m_ReciboInfo Is Nothing Then
                    With m_ReciboInfo
                        Dim fieldValuesList As New List(Of CLS_FieldValues)
                        fieldValuesList.Add(New CLS_FieldValues("Antiguedad", CType(.Antiguedad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Banco", .Banco, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Calle", .Calle, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CLABE", .CLABE, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Clave", .Clave, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CodigoPostal", .CodigoPostal, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Colonia", .Colonia, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Concepto", .Concepto, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CURP", .CURP, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Departamento", .Departamento, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DescuentoIncapacidad", CType(.DescuentoIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DiasHorasExtra", CType(.DiasHorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DiasIncapacidad", CType(.DiasIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DiasHorasExtra", CType(.DiasHorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DiasIncapacidad", CType(.DiasIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Email", .Email, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Estado", .Estado, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("FechaFinalPago", CType(.FechaFinalPago, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("FechaInicialPago", CType(.FechaInicialPago, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("FechaInicioRelLaboral", CType(.FechaInicioRelLaboral, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("FechaPago", CType(.FechaPago, String), ModEnums.FieldType.Date))
                        fieldValuesList.Add(New CLS_FieldValues("HorasExtra", CType(.HorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ImporteExento", CType(.ImporteExento, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ImporteGravado", CType(.ImporteGravado, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ImportePagadoHorasExtra", CType(.ImportePagadoHorasExtra, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("IVAImporte", .IVAImporte, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Localidad", .Localidad, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Moneda", .Moneda, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Municipio", .Municipio, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NoControl", .NoControl, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("NoExterior", .NoExterior, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NoInterior", .NoInterior, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NumDiasPagados", .NumDiasPagados, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("NumEmpleado", .NumEmpleado, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("NumSeguridadSocial", .NumSeguridadSocial, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Pais", .Pais, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("PeriodicidadPago", .PeriodicidadPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Puesto", .Puesto, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RazonSocial", .RazonSocial, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Referencia", .Referencia, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RegistroPatronal", .RegistroPatronal, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RFC", .RFC, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("RiesgoPuesto", .RiesgoPuesto, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("SalarioBaseCotApor", CType(.SalarioBaseCotApor, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("SalarioDiarioIntegrado", CType(.SalarioDiarioIntegrado, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Serie", .Serie, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("Subtotal", CType(.Subtotal, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Sucursal", CType(.Sucursal, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("TipoContrato", .TipoContrato, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipodeCambio", CType(.TipodeCambio, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoHorasExtra", .TipoHorasExtra, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoIncapacidad", CType(.TipoIncapacidad, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("TipoJornada", .TipoJornada, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoMovimiento", .TipoMovimiento, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoPercepcion_Deduccion", .TipoPercepcion_Deduccion, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("TipoRegimen", .TipoRegimen, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Total", CType(.Total, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Folio", .Folio, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("IdOperation", .IdOperation, ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Procesado", CType(.Procesado, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("IdBitacora", CType(.IdBitacora, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("ErrorMessage", .ErrorMessage, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("MetodoPago", .MetodoPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("CondicionesDePago", .CondicionesDePago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("FormaPago", .FormaPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("ClaveNomina", .ClaveNomina, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("ConceptoPago", .ConceptoPago, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("ComprobanteBookId", CType(.ComprobanteBookId, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("IsCanceled", CType(IIf(.IsCanceled, 1, 0), String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("Series_Folios", .Series_Folios, ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("IsInGuardata", CType(IIf(.IsInGuardata, 1, 0), String), ModEnums.FieldType.Int))

                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico1", CType(.EncExtraNumerico1, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico2", CType(.EncExtraNumerico2, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico3", CType(.EncExtraNumerico3, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico4", CType(.EncExtraNumerico4, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico5", CType(.EncExtraNumerico5, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico6", CType(.EncExtraNumerico6, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico7", CType(.EncExtraNumerico7, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico8", CType(.EncExtraNumerico8, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico9", CType(.EncExtraNumerico9, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("EncExtraNumerico10", CType(.EncExtraNumerico10, String), ModEnums.FieldType.Int))

                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico1", CType(.DetExtraNumerico1, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico2", CType(.DetExtraNumerico2, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico3", CType(.DetExtraNumerico3, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico4", CType(.DetExtraNumerico4, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico5", CType(.DetExtraNumerico5, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico6", CType(.DetExtraNumerico6, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico7", CType(.DetExtraNumerico7, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico8", CType(.DetExtraNumerico8, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico9", CType(.DetExtraNumerico9, String), ModEnums.FieldType.Int))
                        fieldValuesList.Add(New CLS_FieldValues("DetExtraNumerico10", CType(.DetExtraNumerico10, String), ModEnums.FieldType.Int))

                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones1", CType(.EncObservaciones1, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones2", CType(.EncObservaciones2, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones3", CType(.EncObservaciones3, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones4", CType(.EncObservaciones4, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones5", CType(.EncObservaciones5, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones6", CType(.EncObservaciones6, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones7", CType(.EncObservaciones7, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones8", CType(.EncObservaciones8, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones9", CType(.EncObservaciones9, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("EncObservaciones10", CType(.EncObservaciones10, String), ModEnums.FieldType.Varchar))

                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones1", CType(.DetObservaciones1, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones2", CType(.DetObservaciones2, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones3", CType(.DetObservaciones3, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones4", CType(.DetObservaciones4, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones5", CType(.DetObservaciones5, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones6", CType(.DetObservaciones6, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones7", CType(.DetObservaciones7, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones8", CType(.DetObservaciones8, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones9", CType(.DetObservaciones9, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("DetObservaciones10", CType(.DetObservaciones10, String), ModEnums.FieldType.Varchar))

                        fieldValuesList.Add(New CLS_FieldValues("espirit_empresa", CType(.espirit_empresa, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("espirit_sucursal", CType(.espirit_sucursal, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("espirit_tiponomina", CType(.espirit_tiponomina, String), ModEnums.FieldType.Varchar))
                        fieldValuesList.Add(New CLS_FieldValues("espirit_periodo", CType(.espirit_periodo, String), ModEnums.FieldType.Varchar))

                        If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                            ' Uses m_ConnectionString where Insert uses the property; both read
                            ' the same field.
                            Result = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(Me.HeaderTableName, fieldValuesList, Nothing, .Id, Me.m_ConnectionString)
                        End If
                    End With
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return Result
        End Function
        ''' <summary>
        ''' Marks a set of receipts as processed once their comprobante exists. It sets Procesado =
        ''' 1, both comprobante ids, ErrorMessage 'OK', and the Serie, Folio and Series_Folios
        ''' values on every num_doc in Num_Docs. Returns the number of rows changed. Num_Docs
        ''' "101,'102'" becomes IN (101,102), and a list that does not parse throws before any SQL
        ''' runs. The table is named eRecibos directly, not through HeaderTableName.
        ''' </summary>
        Public Function Update(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal Num_Docs As String, ByVal Series_Folios As String, ByVal Serie As String, ByVal Folio As String) As Integer
            Try
                Dim Result As Integer
                ' The first format string ends with ", " and the second begins with " Folio", so
                ' the two halves join into one SET list. The trailing SELECT @@RowCount lets
                ' ExecuteScalar return the update count.
                Dim Sql As String = String.Format("Update eRecibos set Procesado = 1, ComprobanteId = {0}, ComprobanteBookId = {1}, ErrorMessage = 'OK', Series_Folios = '{2}', Serie = '{3}', ", ComprobanteId, ComprobanteBookId, SqlText(Series_Folios), SqlText(Serie)) + String.Format(" Folio = '{0}' Where num_doc in ({1}) ; Select @@RowCount ", SqlText(Folio), SqlNumberList(Num_Docs))
                ' The scalar result is converted to Integer at run time.
                Result = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Sql, Me.ConnectionString)
                Return Result
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Stores one error message on every receipt listed in Num_Docs and returns the updated row
        ''' count. Quotes are removed rather than doubled, so can't parse is stored as cant parse. A
        ''' Nothing message fails at Contains and comes back as the rethrown exception.
        ''' </summary>
        Public Function Update(ByVal ErrorMessage As String, ByVal Num_Docs As String) As Integer
            Try
                If ErrorMessage.Contains("'") Then
                    ErrorMessage = ErrorMessage.Replace("'", "")
                End If
                ' No space separates the closing quote from Where. SQL Server ends the literal at
                ' the quote, so the text still parses as '...'Where Num_Doc in (...).
                Dim Sql As String = String.Format("Update eRecibos set ErrorMessage = '{0}'", ErrorMessage) + String.Format("Where Num_Doc in ({0}) ; Select @@RowCount ", SqlNumberList(Num_Docs))
                Dim Result As Integer
                Result = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Sql, Me.ConnectionString)
                Return Result
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Cancels the receipts of one employee RFC within a comprobante. It sets IsCanceled and
        ''' IsCancelledInGuardata to 1 and blanks ClaveNomina on live rows, then returns the count.
        ''' Once ClaveNomina is blanked, ClaveNominaExists no longer finds the old key on these
        ''' rows. IsCanceled = 1 also removes them from GetRecibosBySeriesFolios and from the QR
        ''' selection.
        ''' </summary>
        Public Function SetCancelledRecibo(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal RFC As String) As Integer
            Try
                ' The UPDATE and the SELECT @@RowCount are separated only by whitespace, which
                ' T-SQL accepts as two statements; @@RowCount then reports the rows the UPDATE
                ' changed.
                Dim Sql As String = String.Format("Update eRecibos Set IsCanceled = 1, ClaveNomina = '', IsCancelledInGuardata = 1 where ComprobanteId = {0} and ComprobanteBookId = {1} and RFC = '{2}' and num_Doc >0 select @@RowCount", ComprobanteId, ComprobanteBookId, SqlText(RFC))
                Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Sql, Me.ConnectionString)
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Flags every live receipt of one comprobante as stored and returns how many rows changed,
        ''' 0 when none match. Both ids are Integers, so they enter the text as plain digits.
        ''' </summary>
        Public Function SetIsInGuardata(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer) As Integer
            Try
                Dim Sql As String = String.Format("Update eRecibos Set IsInGuardata = 1 where ComprobanteId = {0} and ComprobanteBookId = {1} and num_Doc >0 select @@RowCount", ComprobanteId, ComprobanteBookId)
                Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Sql, Me.ConnectionString)
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Replaces the e-mail on every live receipt of the comprobante and returns the count.
        ''' SqlText doubles any quote in the address. A Nothing Email is written as an empty string,
        ''' not as NULL.
        ''' </summary>
        Public Function UpdateEmail(ByVal ComprobanteId As Integer, ByVal ComprobanteBookId As Integer, ByVal Email As String) As Integer
            Try
                Dim Sql As String = String.Format("Update eRecibos Set Email = '{0}' where ComprobanteId = {1} and ComprobanteBookId = {2} and num_Doc >0 select @@RowCount", SqlText(Email), ComprobanteId, ComprobanteBookId)
                Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(Sql, Me.ConnectionString)
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Returns live, non-cancelled receipts whose Series_Folios equals the given text exactly;
        ''' isnull treats a NULL IsCanceled as 0. When SqlHelper returns a table, it is returned
        ''' even if empty; otherwise the result is Nothing.
        ''' </summary>
        Public Function GetRecibosBySeriesFolios(ByVal SeriesFolios As String) As DataTable
            Try
                Dim Sql As String = String.Format("select * from eRecibos where num_doc > 0 and Series_Folios = '{0}' and isnull(IsCanceled,0) = 0", SqlText(SeriesFolios))
                Dim dt As DataTable = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(Sql, Me.ConnectionString)
                If dt IsNot Nothing Then
                    Return dt
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Soft-deletes a receipt by negating NUM_DOC. Row 57 becomes -57 and drops out of every
        ''' read that keeps num_doc &gt; 0. Returns the number of rows changed, so a second call
        ''' with 57 finds nothing and returns 0. The negation works both ways, so Delete(-57) turns
        ''' the row back into 57. Returns 0 without running SQL when the table name is blank.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer) As Integer
            Try
                If Not String.IsNullOrWhiteSpace(Me.HeaderTableName) Then
                    Dim Result As Integer
                    Dim sql As String = String.Format("Update {0} set NUM_DOC = NUM_DOC * -1 where NUM_DOC = {1} select @@RowCount ", Me.HeaderTableName, Id)
                    Result = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql, Me.m_ConnectionString)
                    Return Result
                End If
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
            Return 0
        End Function
        ''' <summary>
        ''' Tells whether a processed, live receipt already uses this ClaveNomina. The query returns
        ''' 1 or 0 as an int. The checks for Nothing, DBNull and IsNumeric run before the run-time
        ''' Result = 1 comparison. This method has no catch, so query failures reach the caller with
        ''' their original exception type.
        ''' </summary>
        Public Function ClaveNominaExists(ByVal ClaveNomina As String) As Boolean
            Dim Result As Object
            Dim Exists As Boolean = False
            Dim sql As String = String.Format("if exists(select num_doc from {0} where ClaveNomina = '{1}' and Procesado = 1 and num_Doc > 0 ) select convert(int, 1) else select convert(int, 0); ", Me.HeaderTableName, SqlText(ClaveNomina))
            Result = LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql, Me.m_ConnectionString)
            If Result IsNot Nothing AndAlso Not IsDBNull(Result) AndAlso IsNumeric(Result) AndAlso Result = 1 Then
                Return True
            End If
            Return Exists
        End Function
        ''' <summary>
        ''' Searches the CFDI table through the separate CONN_STRING_CFD connection for documents of
        ''' one issuer RFC whose folio contains the given text. With % on both sides, folio 12
        ''' matches 12, 112 and 1203, and % or _ inside the input act as wildcards. TOP 100 without
        ''' ORDER BY leaves unspecified which 100 rows come back. A Nothing Folio fails at Trim.
        ''' </summary>
        Public Function GetComprobantesFromCFDI(ByVal RFC As String, ByVal Folio As String) As DataTable
            Try
                Dim sql As New StringBuilder
                With sql
                    .AppendLine("SELECT TOP 100 ID, FOLIO, SERIE, RECEPTORRFC, FECHATIMBRADO, TOTAL, CFDXML")
                    .AppendLine("FROM CFDI")
                    .AppendLine(String.Format("WHERE (EMISORRFC = '{0}') AND (FOLIO LIKE '%{1}%') ", SqlText(RFC), SqlText(Folio.Trim)))
                End With
                Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql.ToString, LORVAVEX.PROCNASA.GLOBAL.CONFIG.CONN_STRING_CFD, 999999)
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Runs the stored procedure with seven arguments, all sent as quoted strings in this
        ''' order: Tipo, Empresa, Sucursal, TipoNomina, Periodo, FechaInicio and FechaFinal. Omitted
        ''' dates arrive as empty strings, not NULL, so the procedure receives '' for a missing
        ''' bound. Calling ToString on a String returns the same text.
        ''' </summary>
        Public Function GetRecibosTimbrados(ByVal Tipo As String, ByVal Empresa As String, ByVal Sucursal As String, ByVal TipoNomina As String, ByVal Periodo As String, Optional ByVal FechaInicio As String = "", Optional ByVal FechaFinal As String = "") As DataTable
            Try
                Dim sql As String = String.Format("exec RPT_USP_GetRecibosTimbrados '{0}','{1}','{2}','{3}','{4}','{5}','{6}'", SqlText(Tipo), SqlText(Empresa), SqlText(Sucursal), SqlText(TipoNomina), SqlText(Periodo), SqlText(FechaInicio), SqlText(FechaFinal))
                Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(sql.ToString, Me.ConnectionString, 999999)
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Reads idGuardataProject from RECIBOGENERALCONFIG. There is no WHERE or ORDER BY, so if
        ''' the table held several rows, which row's value comes back would not be fixed. The Object
        ''' result is converted to Integer on return, and if the value arrives as DBNull that
        ''' conversion throws.
        ''' </summary>
        Public Function GetRecibosIdGuardata() As Integer
            Try
                Dim sql As String = String.Format("SELECT idGuardataProject FROM RECIBOGENERALCONFIG")
                Return LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar(sql.ToString, Me.ConnectionString)
            Catch ex As Exception
                Throw New System.Exception(ex.Message)
            End Try
        End Function
        ''' <summary>
        ''' Returns True when the column holds a value whose text form is neither empty nor
        ''' whitespace. The DBNull test must come first, because VB cannot convert DBNull to String,
        ''' and AndAlso skips that conversion when the test fails. For example, "  " gives False, 0
        ''' gives True because it reads as "0", and a date gives True.
        ''' </summary>
        Private Function IsValid2Continue(ByVal Propertie As String, ByVal Row As DataRow) As Boolean
            If Not IsDBNull(Row(Propertie)) AndAlso Not String.IsNullOrWhiteSpace(Row(Propertie)) Then
                Return True
            End If
            Return False
        End Function

    End Class
End Namespace
