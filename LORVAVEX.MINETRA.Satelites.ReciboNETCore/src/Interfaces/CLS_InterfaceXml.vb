' Converts payroll receipt data into rows of a CLS_BookDataset header table from two sources: XML
' files, and a DataTable of spreadsheet rows. For XML, ImportDocument saves a log record through
' CLS_BitacoraBAL first, so that its Id can be stamped on every row. It then checks the issuer's
' rfc against the company record, and InsertXmlIntoDataset turns each Percepcion, Deduccion,
' Incapacidad and HorasExtra item into one header row through SetDatasetRowValues. LoadExcelFile
' normalises column names, saves a log record, then copies each non-blank row column by column;
' validateFields pads codes and appends catalog errors to the row's ErrorMessage instead of
' throwing. Both paths give every row a ClaveNomina through CreateClaveNomina before it is added,
' and SaveDocument persists the result through Update.
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects

Namespace Interfaces
''' <summary>
''' The class has no fields, and each method creates its own business-layer objects, so nothing
''' carries over between calls.
''' </summary>
Public Class CLS_InterfaceXml


#Region "XML Functions"

    ''' <summary>
    ''' Imports the XML information into a BookDataset object.
    ''' </summary>
    ''' <param name="XmlFiles">The XML files to import.</param>
    ''' <param name="BookDataSet">The output dataset.</param>
    Public Sub ImportDocument(ByVal XmlFiles As String(), ByRef BookDataSet As CLS_BookDataset)
        ' Results reach BookDataSet only after every file has been processed, so any failure
        ' leaves the caller's dataset unchanged. A failure can be the issuer mismatch or a parse
        ' error. It surfaces as a plain Exception that carries only the original message.
        Try
            Dim xmlFile As String
            Dim Comprobante As cfdv3_2.Comprobante
            Dim dataset As DataSet
            ' All files are collected into this one local dataset, so rows from every file end up
            ' in the same header table.
            Dim resultDataSet As New CLS_BookDataset("eRecibos", "1>2")
            Dim bitacoraBAL As New BusinessLayer.CLS_BitacoraBAL
            ' The record counts the files passed in, not the rows produced; NumRecinosGenerados
            ' starts at 0 and is not updated by this method.
            Dim bitacoraInfo As New EntityLayer.CLS_BitacoraInfo With {
                .Id = 0,
                .Completo = False,
                .FechaGeneracion = DateTime.Now,
                .FechaImportacion = DateTime.Now,
                .NombreArchivo = String.Format("Importacion archivos XML {0} ({1} archivos)", DateTime.Now.ToString("yyyyMMdd"), XmlFiles.Length.ToString),
                .NumRegistros = XmlFiles.Length,
                .NumRecinosGenerados = 0,
                .NumRecibos = XmlFiles.Length
            }
            ' Save must run before the loop, because SetDatasetRowValues writes BitacoraInfo.Id
            ' into IdBitacora on every row. The record stays saved even if a later file throws.
            bitacoraInfo.Id = bitacoraBAL.Save(bitacoraInfo)
            For Each xmlFile In XmlFiles
                'Interfaz entre las clases de recibos electrónicos y el CFD
                Comprobante = cfdv3_2.Comprobante.LoadFromFile(xmlFile)
                ' Each file is read twice. The typed Comprobante supplies header and receiver
                ' fields. ReadXml infers a table for each repeated or nested element, which
                ' exposes Nomina, Percepcion, Deduccion and the other items as DataTables.
                dataset = New DataSet("Comprobante")
                dataset.ReadXml(xmlFile)
                ' A file without a Nomina table, or whose Nomina table is empty, is skipped with
                ' no row and no error.
                If dataset IsNot Nothing AndAlso dataset.Tables.Contains("Nomina") AndAlso dataset.Tables("Nomina").Rows.Count > 0 Then

                    'Si el recibo electrónico pertenece al emisor se cargan los datos al objeto
                    Dim companiaBAL As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                    ' The company record is fetched again for every file inside the loop.
                    Dim oCompania As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo = companiaBAL.GetCompaniaInfo()
                    ' When no company record exists, the check is bypassed and the file is
                    ' imported. A mismatch throws and aborts the whole batch, including rows
                    ' already built from earlier files. String.Compare here is case-sensitive.
                    If oCompania IsNot Nothing AndAlso String.Compare(oCompania.Rfc, Comprobante.Emisor.rfc) <> 0 Then
                        Throw New Exception("Este recibo no fué emitido por esta Empresa.")
                    Else
                        InsertXmlIntoDataset(dataset, Comprobante, resultDataSet, bitacoraInfo)
                    End If
                End If
            Next
            ' Replaces the caller's reference only at this point; the ByRef parameter is never
            ' read.
            BookDataSet = resultDataSet
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Persists whatever rows the dataset holds through its own Update. Errors are rethrown with
    ''' the stack trace appended to the message.
    ''' </summary>
    Public Sub SaveDocument(ByRef BookDataSet As CLS_BookDataset)
        Try
            BookDataSet.Update()
        Catch ex As Exception
            Throw New Exception(ex.Message + vbCrLf + ex.StackTrace)
        End Try
    End Sub

#End Region

#Region "Set dataset values"

    ''' <summary>
    ''' Produces one header row per item, in the order P, D, I, H. For example, 3 Percepcion rows
    ''' and 2 Deduccion rows give 5 rows, each repeating the same receipt and Nomina data with its
    ''' own concept fields. It returns 1 on success; the caller shown does not use the value.
    ''' </summary>
    Private Function InsertXmlIntoDataset(ByVal ComprobanteDataset As DataSet, ByVal Comprobante As cfdv3_2.Comprobante, ByVal BookDataset As CLS_BookDataset, ByVal BitacoraInfo As EntityLayer.CLS_BitacoraInfo) As Integer
        Try
            ' Tables(0) is the first table ReadXml inferred. It serves only as a non-empty guard
            ' before the item tables are read.
            Dim headerTable As DataTable = ComprobanteDataset.Tables(0)
            Dim row As DataRow

            If (headerTable IsNot Nothing AndAlso headerTable.Rows.Count > 0) Then
                ' Tables.Item returns Nothing for a missing name, so a receipt lacking any of the
                ' four item kinds simply contributes no rows of that kind.
                If ComprobanteDataset.Tables.Item("Percepcion") IsNot Nothing AndAlso ComprobanteDataset.Tables.Item("Percepcion").Rows.Count > 0 Then
                    Dim RowConcepto As DataRow
                    For Each RowConcepto In ComprobanteDataset.Tables.Item("Percepcion").Rows
                        row = BookDataset.HeaderTable.NewRow
                        SetDatasetRowValues(row, RowConcepto, "P", ComprobanteDataset, Comprobante, BitacoraInfo)
                        CreateClaveNomina(row) 'Hay que crear la clave nomina de lo contrario tenemos un conflicto al existir una llave primaria nula
                        BookDataset.HeaderTable.Rows.Add(row)
                    Next
                End If
                If ComprobanteDataset.Tables.Item("Deduccion") IsNot Nothing AndAlso ComprobanteDataset.Tables.Item("Deduccion").Rows.Count > 0 Then
                    Dim RowConcepto As DataRow
                    For Each RowConcepto In ComprobanteDataset.Tables.Item("Deduccion").Rows
                        row = BookDataset.HeaderTable.NewRow
                        SetDatasetRowValues(row, RowConcepto, "D", ComprobanteDataset, Comprobante, BitacoraInfo)
                        CreateClaveNomina(row) 'Hay que crear la clave nomina de lo contrario tenemos un conflicto al existir una llave primaria nula
                        BookDataset.HeaderTable.Rows.Add(row)
                    Next
                End If

                If ComprobanteDataset.Tables.Item("Incapacidad") IsNot Nothing AndAlso ComprobanteDataset.Tables.Item("Incapacidad").Rows.Count > 0 Then
                    Dim RowConcepto As DataRow
                    For Each RowConcepto In ComprobanteDataset.Tables.Item("Incapacidad").Rows
                        row = BookDataset.HeaderTable.NewRow
                        SetDatasetRowValues(row, RowConcepto, "I", ComprobanteDataset, Comprobante, BitacoraInfo)
                        CreateClaveNomina(row) 'Hay que crear la clave nomina de lo contrario tenemos un conflicto al existir una llave primaria nula
                        BookDataset.HeaderTable.Rows.Add(row)
                    Next
                End If

                If ComprobanteDataset.Tables.Item("HorasExtra") IsNot Nothing AndAlso ComprobanteDataset.Tables.Item("HorasExtra").Rows.Count > 0 Then
                    Dim RowConcepto As DataRow
                    For Each RowConcepto In ComprobanteDataset.Tables.Item("HorasExtra").Rows
                        row = BookDataset.HeaderTable.NewRow
                        SetDatasetRowValues(row, RowConcepto, "H", ComprobanteDataset, Comprobante, BitacoraInfo)
                        CreateClaveNomina(row) 'Hay que crear la clave nomina de lo contrario tenemos un conflicto al existir una llave primaria nula
                        BookDataset.HeaderTable.Rows.Add(row)
                    Next
                End If

            End If
            Return 1
        Catch ex As Exception
            ' Wraps any failure, including missing required Nomina columns or unparsable numbers
            ' from SetDatasetRowValues, into a new exception whose message includes the stack
            ' trace.
            Dim logResult As New StringBuilder
            logResult.AppendLine(String.Format("El mensaje de error fue el siguiente: {0}", ex.Message + vbCrLf + ex.StackTrace))
            Throw New Exception(logResult.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Fills the columns that every row shares from the Comprobante and from the first Nomina row
    ''' only, then the concept-specific columns chosen by TipoMovimiento. A Nothing Row is a no-op.
    ''' Optional Nomina columns are guarded by Columns.Contains. Required ones such as NumEmpleado,
    ''' CURP, TipoRegimen, the payment dates, NumDiasPagados and PeriodicidadPago are read directly,
    ''' so they throw if absent.
    ''' </summary>
    Private Sub SetDatasetRowValues(ByRef Row As DataRow, ByVal RowConcepto As DataRow, ByVal TipoMovimiento As String, ByVal ComprobanteDataset As DataSet, ByVal Comprobante As cfdv3_2.Comprobante, ByVal BitacoraInfo As EntityLayer.CLS_BitacoraInfo)
        If Row IsNot Nothing Then
            Row("Version") = "2"
            Row("IdBitacora") = BitacoraInfo.Id
            Row("Serie") = String.Empty
            Row("Sucursal") = 1
            Row("Moneda") = Comprobante.Moneda
            ' A zero or empty exchange rate becomes 1; "17.25" stays 17.25. IIf evaluates both
            ' branches, so GetDecimalValue runs twice.
            Row("TipoDeCambio") = IIf(GetDecimalValue(Comprobante.TipoCambio) = 0, 1, GetDecimalValue(Comprobante.TipoCambio))
            Row("NoControl") = Comprobante.folio
            Row("MetodoPago") = Comprobante.metodoDePago
            Row("CondicionesDePago") = Comprobante.condicionesDePago
            Row("FormaPago") = Comprobante.formaDePago
            Row("Rfc") = Comprobante.Receptor.rfc
            Row("RazonSocial") = Comprobante.Receptor.nombre
            Row("Calle") = Comprobante.Receptor.Domicilio.calle
            Row("NoExterior") = Comprobante.Receptor.Domicilio.noExterior
            Row("NoInterior") = Comprobante.Receptor.Domicilio.noInterior
            Row("Referencia") = Comprobante.Receptor.Domicilio.referencia
            Row("Colonia") = Comprobante.Receptor.Domicilio.colonia
            Row("Localidad") = Comprobante.Receptor.Domicilio.localidad
            Row("Estado") = Comprobante.Receptor.Domicilio.estado
            Row("Pais") = Comprobante.Receptor.Domicilio.pais
            Row("CodigoPostal") = Comprobante.Receptor.Domicilio.codigoPostal
            Row("Email") = ""
            Row("Subtotal") = Comprobante.subTotal
            ' These columns are not carried by the XML path and get fixed blanks or zeros: Email,
            ' ConceptoPago, CLABE, Banco, TipoJornada, RiesgoPuesto and Antiguedad.
            Row("IvaImporte") = 0
            Row("Total") = Comprobante.total
            Row("ConceptoPago") = ""
            ' Absent optional columns such as RegistroPatronal, NumSeguridadSocial, Departamento
            ' and Puesto become empty strings rather than staying null.
            Row("RegistroPatronal") = If(ComprobanteDataset.Tables("Nomina").Columns.Contains("RegistroPatronal"), GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("RegistroPatronal")), String.Empty)
            Row("NumEmpleado") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("NumEmpleado"))
            Row("CURP") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("CURP"))
            Row("TipoRegimen") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("TipoRegimen"))
            Row("NumSeguridadSocial") = If(ComprobanteDataset.Tables("Nomina").Columns.Contains("NumSeguridadSocial"), GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("NumSeguridadSocial")), String.Empty)
            Row("FechaPago") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("FechaPago"))
            Row("FechaInicialPago") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("FechaInicialPago"))
            Row("FechaFinalPago") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("FechaFinalPago"))
            Row("NumDiasPagados") = GetDecimalValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("NumDiasPagados"))
            Row("Departamento") = If(ComprobanteDataset.Tables("Nomina").Columns.Contains("Departamento"), GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("Departamento")), String.Empty)
            Row("CLABE") = ""
            Row("Banco") = ""
            ' Unlike Puesto, FechaInicioRelLaboral, TipoContrato and the two salary columns are
            ' left unset (DBNull) when the Nomina table lacks them.
            If ComprobanteDataset.Tables("Nomina").Columns.Contains("FechaInicioRelLaboral") Then Row("FechaInicioRelLaboral") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("FechaInicioRelLaboral"))
            Row("Antiguedad") = 0

            Row("Puesto") = If(ComprobanteDataset.Tables("Nomina").Columns.Contains("Puesto"), GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("Puesto")), String.Empty)
            If ComprobanteDataset.Tables("Nomina").Columns.Contains("TipoContrato") Then
                Row("TipoContrato") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("TipoContrato"))
            End If

            Row("TipoJornada") = ""
            Row("PeriodicidadPago") = GetStringValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("PeriodicidadPago"))
            Row("RiesgoPuesto") = ""
            If ComprobanteDataset.Tables("Nomina").Columns.Contains("SalarioBaseCotApor") Then
                Row("SalarioBaseCotApor") = GetDecimalValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("SalarioBaseCotApor"))
            End If
            If ComprobanteDataset.Tables("Nomina").Columns.Contains("SalarioDiarioIntegrado") Then
                Row("SalarioDiarioIntegrado") = GetDecimalValue(ComprobanteDataset.Tables("Nomina").Rows(0).Item("SalarioDiarioIntegrado"))
            End If
            Row("TipoMovimiento") = TipoMovimiento
            Row("DiasIncapacidad") = 0
            Row("DescuentoIncapacidad") = 0
            Row("DiasHorasExtra") = 0
            Row("TipoHorasExtra") = 0
            Row("HorasExtra") = 0
            Row("ImportePagadoHorasExtra") = 0
            Select Case TipoMovimiento
                Case "P"
                    Row("Clave") = GetStringValue(RowConcepto("Clave"))
                    Row("Concepto") = GetStringValue(RowConcepto("Concepto"))
                    Row("ImporteGravado") = GetStringValue(RowConcepto("ImporteGravado"))
                    Row("ImporteExento") = GetStringValue(RowConcepto("ImporteExento"))
                    ' Perceptions and deductions share TipoPercepcion_Deduccion, so TipoMovimiento
                    ' is the only way to tell which catalog a code belongs to.
                    Row("TipoPercepcion_Deduccion") = GetStringValue(RowConcepto("TipoPercepcion"))
                Case "D"
                    Row("Clave") = GetStringValue(RowConcepto("Clave"))
                    Row("Concepto") = GetStringValue(RowConcepto("Concepto"))
                    Row("ImporteGravado") = GetStringValue(RowConcepto("ImporteGravado"))
                    Row("ImporteExento") = GetStringValue(RowConcepto("ImporteExento"))
                    Row("TipoPercepcion_Deduccion") = GetStringValue(RowConcepto("TipoDeduccion"))
                Case "I"
                    ' The incapacity type is written both here and to TipoIncapacidad.
                    Row("TipoPercepcion_Deduccion") = GetStringValue(RowConcepto("TipoIncapacidad"))
                    Row("DiasIncapacidad") = GetDecimalValue(RowConcepto("DiasIncapacidad"))
                    Row("DescuentoIncapacidad") = GetDecimalValue(RowConcepto("Descuento"))
                    Row("TipoIncapacidad") = GetStringValue(RowConcepto("TipoIncapacidad"))
                Case "H"
                    ' TipoHoras is text and replaces the numeric 0 default set above.
                    Row("TipoHorasExtra") = GetStringValue(RowConcepto("TipoHoras"))
                    Row("HorasExtra") = GetDecimalValue(RowConcepto("HorasExtra"))
                    Row("DiasHorasExtra") = GetDecimalValue(RowConcepto("Dias"))
                    Row("ImportePagadoHorasExtra") = GetDecimalValue(RowConcepto("ImportePagado"))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' VB's = treats an empty string as equal to Nothing, so both null and "" return String.Empty.
    ''' </summary>
    Private Function GetStringValue(ByVal Value As Object) As String
        If Value = Nothing Then
            Return String.Empty
        Else
            Return Value.ToString
        End If
    End Function

    ''' <summary>
    ''' Null or empty gives 0. Decimal.Parse uses the current culture and throws FormatException on
    ''' non-numeric text, which the caller's catch then wraps.
    ''' </summary>
    Private Function GetDecimalValue(ByVal Value As Object) As Decimal
        If Value = Nothing Then
            Return 0.0
        Else
            Return Decimal.Parse(Value)
        End If
    End Function

#End Region

#Region "Excel Funtions"

    ''' <summary>
    ''' Returns Nothing when dt has no rows or the log save returns an Id of 0 or less. Otherwise it
    ''' returns a new dataset holding one header row per non-blank input row. Validation problems
    ''' are recorded in each row's ErrorMessage instead of being thrown; only conversion errors
    ''' abort the load.
    ''' </summary>
    Private Function LoadExcelFile(ByRef dt As DataTable, FileName As String) As CLS_BookDataset
        Dim ColumnName As String = String.Empty
        ' Incremented before each row is processed, so the first row that passes ValidateRow is
        ' reported as 2. Rows skipped by ValidateRow are not counted.
        Dim LineNumeber As Integer = 1
        Try
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                ' Must run before any lookup by name, so that a header such as "Antigüedad" or
                ' "Num Empleado" matches the dataset column Antiguedad or NumEmpleado.
                SetAndVerifyColumnNameAtFileInput(dt)
                Dim bitacoraBAL As New BusinessLayer.CLS_BitacoraBAL
                Dim ReciboBAL As New BusinessLayer.CLS_ReciboBAL
                ' The log record is saved from the whole input table before any row is checked.
                Dim BitacoraId As Integer = bitacoraBAL.Save(dt, FileName)
                If BitacoraId > 0 Then

                    Dim bookDataSet As New CLS_BookDataset("eRecibos", "1>2")
                    Dim row As DataRow
                    Dim newRow As DataRow
                    Dim DataColumn As DataColumn
                    Dim valid As Boolean
                    For Each row In dt.Rows
                        'for each line strat adding information into the recibos dataset

                        If ValidateRow(row) Then
                            newRow = bookDataSet.HeaderTable.NewRow
                            LineNumeber += 1
                            ' The key is written on the source row, so the column loop copies it
                            ' into newRow along with the other columns.
                            CreateClaveNomina(row)

                            For Each DataColumn In dt.Columns
                                ColumnName = DataColumn.ColumnName
                                '' Verificamos que las columnas del archivo a procesar existan en la estructura de columnas de recibo sobre las cuales se va a llenar la información .

                                Dim columnExceptions As String() = {"PUESTO", "MUNICIPIO", "NOEXTERIOR", "CONDICIONESDEPAGO", "SERIE", "SUCURSAL",
                                                                    "TIPODECAMBIO", "NOINTERIOR", "REFERENCIA", "LOCALIDAD", "EMAIL", "DEPARTAMENTO",
                                                                    "CLABE", "BANCO", "TIPOPERCEPCION_DEDUCCION", "CLAVE", "CONCEPTO", "IMPORTEGRAVADO", "IMPORTEEXENTO",
                                                                    "DIASINCAPACIDAD", "TIPOINCAPACIDAD", "DESCUENTOINCAPACIDAD", "DIASHORASEXTRA", "TIPOHORASEXTRA",
                                                                    "HORASEXTRA", "IMPORTEPAGADOHORASEXTRA", "ERRORMESSAGE", "CLAVENOMINA", "COMPROBANTEID", "COMPROBANTEBOOKID", "REGISTROPATRONAL", "NUMSEGURIDADSOCIAL"}

                                valid = True
                                If Not columnExceptions.Contains(DataColumn.ColumnName.ToUpper()) AndAlso Not DataColumn.ColumnName.Contains("Observaciones") Then
                                    If IsDBNull(row.Item(DataColumn)) OrElse String.IsNullOrWhiteSpace(CStr(row.Item(DataColumn)).ToString) Then
                                        row("ErrorMessage") = String.Format("{0} (El valor de la columna {1} del RFC " & row("RFC") & " esta vacio , verificar informacion.)", row("ErrorMessage"), DataColumn)
                                        valid = False
                                    End If
                                End If
                                ' Only columns that also exist in the header table are copied. Of
                                ' the rest, FORMADEPAGO and METODODEPAGO are mapped to FormaPago
                                ' and MetodoPago in the Else branch, and any other column is
                                ' dropped.
                                If newRow.Table.Columns.Contains(DataColumn.ColumnName) AndAlso Not IsDBNull(row.Item(DataColumn.ColumnName)) Then
                                    If valid Then
                                        ' Runs before the copy, so normalised values are what
                                        ' lands in newRow. For example, a Clave of "7" is copied
                                        ' as "007".
                                        validateFields(row, DataColumn.ColumnName)
                                    End If
                                    If Not String.IsNullOrWhiteSpace(row.Item(DataColumn.ColumnName).Trim) Then
                                        Dim processedString As String = String.Empty
                                        If GetType(String).Equals(newRow.Table.Columns(DataColumn.ColumnName).DataType) Then
                                            ' String targets have diacritics cleaned with the
                                            ' given character pattern. DateTime targets are parsed
                                            ' with CLS_DateTime.ParseExact below, and other types
                                            ' receive the raw text trimmed.
                                            processedString = CLS_RegEx.CleanDiacritics(row.Item(DataColumn.ColumnName), "[&^_@|a-zA-Z0-9 ,./-]")
                                        Else
                                            processedString = row.Item(DataColumn.ColumnName)
                                        End If
                                        If GetType(DateTime).Equals(newRow.Table.Columns(DataColumn.ColumnName).DataType) Then
                                            newRow.Item(DataColumn.ColumnName) = CLS_DateTime.ParseExact(processedString)
                                        Else
                                            newRow.Item(DataColumn.ColumnName) = processedString.Trim
                                        End If
                                    End If
                                Else
                                    If Not IsDBNull(row.Item(DataColumn.ColumnName)) Then
                                        Select Case DataColumn.ColumnName.ToUpper
                                            Case "FORMADEPAGO"
                                                newRow.Item("FormaPago") = row.Item(DataColumn.ColumnName)
                                            Case "METODODEPAGO"
                                                newRow.Item("MetodoPago") = row.Item(DataColumn.ColumnName)
                                        End Select

                                    End If
                                End If
                            Next
                            ' Copied only after the column loop, so the message includes what
                            ' every column's checks appended. Version and IdBitacora are set the
                            ' same way as in the XML path.
                            newRow.Item("ErrorMessage") = row.Item("ErrorMessage")
                            newRow.Item("Version") = "2"
                            newRow.Item("IdBitacora") = BitacoraId
                            bookDataSet.HeaderTable.Rows.Add(newRow)
                        End If
                    Next
                    Return bookDataSet
                End If
            End If
        Catch ex As Exception
            Dim logResult As New StringBuilder
            ' Names the last column and row number that were being processed when the exception
            ' occurred.
            logResult.AppendLine(String.Format("Favor de verificar la informacion de la columna {0} del registro numero {1}{2}", ColumnName, LineNumeber, vbCrLf))
            logResult.AppendLine(String.Format("El mensaje de error fue el siguiente: {0}", ex.Message + vbCrLf + ex.StackTrace))
            Throw New Exception(logResult.ToString)
        End Try
        ' Reached only when dt is empty or BitacoraId is not positive.
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the key from RFC, then NumEmpleado, then the start and end payment dates as eight
    ''' digits each (yyyyMMdd), and trims the result. An existing ClaveNomina is kept. Failures are
    ''' rethrown with an "Error al tratar de crear ClaveNomina" prefix.
    ''' </summary>
    Private Sub CreateClaveNomina(ByVal Row As DataRow)
        Try
            'Hay que crear la clave nomina
            If IsDBNull(Row.Item("ClaveNomina")) Then
                Dim ClaveNomina As String
                Dim fechaInicialPago As DateTime
                Dim fechaFinalPago As DateTime
                Try
                    ' CDate parses with the current culture. A failure is replaced by a message
                    ' listing the formats CLS_DateTime.GetCurrentDateFormats reports, and the
                    ' outer catch then wraps that message again.
                    fechaInicialPago = CDate(Row.Item("FechaInicialPago").ToString)
                    fechaFinalPago = CDate(Row.Item("FechaFinalPago").ToString)
                Catch ex As Exception
                    Dim DateFormat As String = CLS_DateTime.GetCurrentDateFormats
                    Throw New Exception("Favor de verificar los campos FechaFinalPago y FechaInicialPago el formato esperado es el siguiente : " + DateFormat + " ")
                End Try

                ClaveNomina = Row.Item("RFC") + Row.Item("NumEmpleado") + fechaInicialPago.ToString("yyyyMMdd") + fechaFinalPago.ToString("yyyyMMdd")
                Row.Item("ClaveNomina") = ClaveNomina.Trim()
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Error al tratar de crear ClaveNomina : {0} ", ex.Message))
        End Try


    End Sub

    ''' <summary>
    ''' Normalises one column of a spreadsheet row in place and appends catalog or length errors to
    ''' ErrorMessage. Each message is appended only if ErrorMessage does not already contain it, so
    ''' repeated calls don't duplicate text. Columns not listed in the Select are left untouched.
    ''' </summary>
    Sub validateFields(ByRef Row As DataRow, ByVal ColumnName As String)
        Dim sRetVal, TrimLenngth, ValueToValidate As String
        Select Case ColumnName.Trim().ToUpper
            Case "TIPOHORASEXTRA"
                ' Any casing of "dobles" or "triples" becomes "Dobles" or "Triples"; other values
                ' are kept as they are.
                Dim TipoHorasExtra = Row.Item(ColumnName).toUpper.Trim
                If TipoHorasExtra = "DOBLES" Then
                    Row.Item("TIPOHORASEXTRA") = "Dobles"
                ElseIf TipoHorasExtra = "TRIPLES" Then
                    Row.Item("TIPOHORASEXTRA") = "Triples"
                End If
            Case "TIPOREGIMEN"
                ' The code is checked as an integer before padding: "2" is verified as 2, then
                ' stored as "002". Non-numeric text makes CInt throw, which LoadExcelFile's catch
                ' reports.
                If CatalogosNomina.CLS_Catalogos.CLS_TipoRegimen.VerifyCode(CInt(Row.Item("TipoRegimen"))) Then
                    Row.Item("TipoRegimen") = validateFields(Row.Item("TipoRegimen"))
                Else
                    sRetVal = "Verificar el campo TipoRegimen del RFC " & Row.Item("RFC") & " el valor " & Row.Item("TipoRegimen") & " no existe en el catalogo de TipoRegimen. "
                    If IsDBNull(Row.Item("ErrorMessage")) Then
                        Row.Item("ErrorMessage") = sRetVal
                    Else
                        If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                            Row.Item("ErrorMessage") += sRetVal
                        End If
                    End If
                End If
            Case "BANCO"
                If Not String.IsNullOrWhiteSpace(Row.Item("Banco")) Then
                    ' Banco is padded before verification, so "2" is checked as "002", the reverse
                    ' of the order used for TipoRegimen.
                    Row.Item("Banco") = validateFields(Row.Item("Banco"))
                    If Not CatalogosNomina.CLS_Catalogos.CLS_Bancos.VerifyCode((Row.Item("Banco"))) Then
                        sRetVal = "Verificar el campo Banco del RFC " & Row.Item("RFC") & " el valor " & Row.Item("Banco") & " no existe en el catalogo de bancos. "
                        If IsDBNull(Row.Item("ErrorMessage")) Then
                            Row.Item("ErrorMessage") = sRetVal
                        Else
                            If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                                Row.Item("ErrorMessage") += sRetVal
                            End If
                        End If
                    End If
                End If
            Case "RIESGOPUESTO"
                If CatalogosNomina.CLS_Catalogos.CLS_RiesgoPuesto.VerifyCode(CInt(Row.Item("RiesgoPuesto"))) Then
                    Row.Item("RiesgoPuesto") = validateFields(Row.Item("RiesgoPuesto"))
                Else
                    sRetVal = "Verificar el campo RiesgoPuesto del RFC " & Row.Item("RFC") & " el valor " & Row.Item("RiesgoPuesto") & " no existe en el catalogo de RiesgoPuesto. "
                    If IsDBNull(Row.Item("ErrorMessage")) Then
                        Row.Item("ErrorMessage") = sRetVal
                    Else
                        If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                            Row.Item("ErrorMessage") += sRetVal
                        End If
                    End If
                End If
            Case "TIPOPERCEPCION_DEDUCCION"
                ' Incapacity (I) and overtime (H) rows skip the catalog check, because their type
                ' column is not a perception or deduction code.
                If Not Row("TIPOMOVIMIENTO") = "I" Then '' Si es incapacidad
                    If Not Row("TIPOMOVIMIENTO") = "H" Then '' Si es horas Extras
                        Row.Item("TipoPercepcion_Deduccion") = validateFields(Row.Item("TipoPercepcion_Deduccion"))
                        If Not CatalogosNomina.CLS_Catalogos.CLS_TipoPercepcion_Deduccion.VerifyCode(Row.Item("TipoPercepcion_Deduccion")) Then
                            sRetVal = "Verificar el campo TipoPercepcion_Deduccion del RFC " & Row.Item("RFC") & " el valor " & Row.Item("TipoPercepcion_Deduccion") & " no existe en el catalogo de TipoPercepcion_Deduccion. "
                            If IsDBNull(Row.Item("ErrorMessage")) Then
                                Row.Item("ErrorMessage") = sRetVal
                            Else
                                If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                                    Row.Item("ErrorMessage") += sRetVal
                                End If
                            End If
                        End If
                    End If
                End If
            Case "CLABE"
                ' Spaces are trimmed and carriage returns removed before the 18-character length
                ' check; blank values are not checked.
                If Not IsDBNull(Row.Item("CLABE")) AndAlso Not String.IsNullOrWhiteSpace(Row.Item("CLABE")) AndAlso Not CStr(Row.Item("CLABE")).Trim.Replace(vbCr, "").Length = 18 Then
                    sRetVal = "Verificar el campo CLABE del RFC " & Row.Item("RFC") & " el valor " & Row.Item("CLABE") & " no es valido. "
                    If IsDBNull(Row.Item("ErrorMessage")) Then
                        Row.Item("ErrorMessage") = sRetVal
                    Else
                        If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                            Row.Item("ErrorMessage") += sRetVal
                        End If
                    End If
                End If
            Case "CLAVE"
                ' Clave is only padded to three characters; it is not checked against any catalog.
                Row.Item("Clave") = validateFields(Row.Item("Clave"))
            Case "CURP"
                If Not IsDBNull(Row.Item("CURP")) AndAlso Not String.IsNullOrWhiteSpace(Row("CURP")) Then
                    ValueToValidate = Row.Item("CURP")
                    ' CURP is trimmed before its 18-character check.
                    If Not ValueToValidate.Trim.Length = 18 Then
                        sRetVal = "Verificar el campo CURP del RFC " & Row.Item("RFC") & " el valor " & Row.Item("CURP") & " no es valido o verificar la longitud, debe ser de 18 caracteres. "
                        If IsDBNull(Row.Item("ErrorMessage")) Then
                            Row.Item("ErrorMessage") = sRetVal
                        Else
                            If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                                Row.Item("ErrorMessage") += sRetVal
                            End If
                        End If
                    End If
                End If
            Case "RFC"
                If Not IsDBNull(Row.Item("RFC")) AndAlso Not String.IsNullOrWhiteSpace(Row("RFC")) Then
                    ValueToValidate = Row.Item("RFC")
                    ' RFC is not trimmed, so surrounding spaces count toward the required 13
                    ' characters.
                    If Not ValueToValidate.Length = 13 Then
                        sRetVal = "Verificar el campo RFC del RFC " & Row.Item("RFC") & " el valor " & Row.Item("RFC") & " no es valido o verificar la longitud, debe ser de 13 caracteres. "
                        If IsDBNull(Row.Item("ErrorMessage")) Then
                            Row.Item("ErrorMessage") = sRetVal
                        Else
                            If Not CStr(Row.Item("ErrorMessage")).Contains(sRetVal) Then
                                Row.Item("ErrorMessage") += sRetVal
                            End If
                        End If
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Left-pads with zeros to at least three characters: "5" becomes "005", "12" becomes "012",
    ''' and "1234" is unchanged. An empty value becomes "000".
    ''' </summary>
    Private Function validateFields(RowValue As Object) As String
        Dim ValueToValidate As String = String.Empty
        ValueToValidate = RowValue.ToString.Trim
        While ValueToValidate.Length < 3
            ValueToValidate = String.Format("0{0}", ValueToValidate)
        End While
        Return ValueToValidate
    End Function

    ''' <summary>
    ''' Returns True as soon as any cell is neither DBNull nor blank, so only fully empty
    ''' spreadsheet lines are skipped.
    ''' </summary>
    Private Function ValidateRow(row As DataRow) As Boolean
        Dim dc As DataColumn
        For Each dc In row.Table.Columns
            If Not IsDBNull(row.Item(dc)) AndAlso Not String.IsNullOrWhiteSpace(row.Item(dc)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Renames columns in place: Ü and ü become U and u, and spaces are removed, so "Tipo Regimen"
    ''' becomes "TipoRegimen". Other accented letters are left as they are.
    ''' </summary>
    Private Sub SetAndVerifyColumnNameAtFileInput(ByRef dt As DataTable)
        Dim dc As DataColumn
        For Each dc In dt.Columns
            dc.ColumnName = dc.ColumnName.Replace("Ü", "U")
            dc.ColumnName = dc.ColumnName.Replace("ü", "u")
            dc.ColumnName = dc.ColumnName.Replace(" ", "")
        Next
    End Sub

#End Region

End Class
End Namespace
