' Imports a payroll spreadsheet into a CLS_BookDataset, checking each row against SAT catalogs and
' cross-field rules, and persists the result on request. ImportDocument reads the first sheet,
' adds four working columns and hands the table to LoadExcelFile. LoadExcelFile normalizes column
' names, logs the file through CLS_BitacoraBAL to get an id, then, for every row that is not
' entirely blank, builds ClaveNomina, runs validateFields column by column and copies the values
' into a new header row. A problem found by validation does not stop the import: its text is added
' to the row's ErrorMessage cell. The catalog BAL fields are created lazily and shared by all rows
' of the instance; SaveDocument is then called with the returned dataset to write it.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer

Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Business

Namespace Interfaces
    ''' <summary>
    ''' Holds no state between calls except the lazily created catalog lookups below, so one
    ''' instance can import several files and reuse the same catalog objects.
    ''' </summary>
    Public Class CLS_InterfaceExcel_12

        ''' <summary>
        ''' Each catalog object stays Nothing until validateFields first meets a column that needs
        ''' it. After that it is reused for every later row and import on this instance, so a sheet
        ''' that lacks a column never creates that catalog.
        ''' </summary>
        Private SatBancosBAL As CLS_SATBancosBAL
        Private SatEstadosBAL As CLS_SATEstadosBAL
        Private SatOrigenRecursoBAL As CLS_SATOrigenRecursoBAL
        Private SatPeriodicidadPagoBAL As CLS_SATPeriodicidadPagoBAL
        Private SatRiesgoPuestoBAL As CLS_SATRiesgoPuestoBAL
        Private SatTipoContratoBAL As CLS_SATTipoContratoBAL
        Private SatTipoDeduccionBAL As CLS_SATTipoDeduccionBAL
        Private SatTipoPercepcionBAL As CLS_SATTipoPercepcionBAL
        Private SatTipoHorasExtraBAL As CLS_SATTipoHorasBAL
        Private SatTipoIncapacidadBAL As CLS_SATTipoIncapacidadBAL
        Private SatTipoJornadaBAL As CLS_SATTipoJornadaBAL
        Private SatTipoOtroPagoBAL As CLS_SATTipoOtroPagoBAL
        Private SatTipoNominaBAL As CLS_SATTipoNominaBAL
        Private SatTipoRegimenBAL As CLS_SATTipoRegimenBAL

        ''' <summary>
        ''' The result goes back through the ByRef argument. It is Nothing when the sheet has no
        ''' rows or when the log save returns an id of zero or less. Any failure is rethrown as a
        ''' new Exception that carries only the original message.
        ''' </summary>
        Public Sub ImportDocument(ByVal ExcelPath As String, ByRef BookDataSet As CLS_BookDataset)
            Try
                ' Only the first table of the returned DataSet is used. A workbook that yields no
                ' tables makes Tables(0) throw, and the Catch below rewraps that error.
                Dim ds As DataSet = CLS_Excel.GetExcelData(ExcelPath, AsText:=True)
                Dim dt As DataTable = ds.Tables(0)

                'Crear columna ClaveNomina
                Dim ColClaveNomina As New DataColumn("ClaveNomina")
                ' The column starts as DBNull in every row, and CreateClaveNomina fills a row only
                ' when it finds DBNull. A sheet that already has a column with this name makes Add
                ' throw a DuplicateNameException, which is reported through the Catch.
                dt.Columns.Add(ColClaveNomina)

                'Crear columna de mensajes de error
                Dim ColErrorMessage As New DataColumn("ErrorMessage")
                ' Every row starts with DBNull here, and validateFields relies on that: the first
                ' message replaces the DBNull, and later messages are appended to it.
                dt.Columns.Add(ColErrorMessage)

                ' This column and ComprobanteBookId are added empty and are listed in ColsOption,
                ' so their blank cells never produce the empty-value message in LoadExcelFile.
                Dim ColComprobanteId As New DataColumn("ComprobanteId")
                dt.Columns.Add(ColComprobanteId)

                Dim ColComprobanteBookId As New DataColumn("ComprobanteBookId")
                dt.Columns.Add(ColComprobanteBookId)

                ' The four columns have to exist before this call, because LoadExcelFile and
                ' validateFields read and write them by name on every row.
                BookDataSet = Me.LoadExcelFile(dt, ExcelPath)
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Update is called on the whole dataset that ImportDocument produced. A failure is
        ''' rethrown with the original message followed by its stack trace.
        ''' </summary>
        Public Sub SaveDocument(ByRef BookDataSet As CLS_BookDataset)
            Try
                BookDataSet.Update()
            Catch ex As Exception
                Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End Sub

        ''' <summary>
        ''' Builds one header row per non-blank spreadsheet row. ColumnNameCurrent and
        ''' NumeroDeRegistro are kept outside the Try so that the Catch can report where processing
        ''' stopped. The function returns Nothing for an empty table or when no log id is obtained.
        ''' </summary>
        Private Function LoadExcelFile(ByRef dt As DataTable, ByVal FileName As String) As CLS_BookDataset
            Dim ColumnNameCurrent As String = String.Empty
            ' The counter starts at 1 and is raised before each accepted row is processed, so the
            ' first data row is reported as record 2. Rows that ValidateRow skips are not counted.
            Dim NumeroDeRegistro As Integer = 1

            Try
                ' A Nothing table or one with zero rows returns Nothing without writing to the
                ' log.
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    ' Column names are normalized before any code looks up a column by name, so a
                    ' header "Num Empleado" is found later as "NumEmpleado". The log save below
                    ' also receives the renamed columns.
                    Me.SetAndVerifyColumnNameAtFileInput(dt)

                    Dim oBitacoraBAL As New CLS_BitacoraBAL
                    Dim oReciboBAL As New CLS_ReciboBAL
                    ' The whole table and the file name are logged first. The integer returned
                    ' becomes IdBitacora on every header row, and a value of zero or less skips
                    ' building entirely and falls through to the final Return Nothing.
                    Dim NumPeriodoBitacora As Integer = oBitacoraBAL.Save(dt, FileName)

                    If NumPeriodoBitacora > 0 Then
                        Dim BookDataSet As New CLS_BookDataset("eRecibos", "1>2")
                        For Each Row As DataRow In dt.Rows
                            ' Rows whose cells are all blank or DBNull are skipped without being
                            ' counted. The new header row is created detached and is added to
                            ' HeaderTable only after every column has been processed.
                            If Me.ValidateRow(Row) Then
                                Dim NewCEMUA_HeaderRow As DataRow
                                NewCEMUA_HeaderRow = BookDataSet.HeaderTable.NewRow

                                NumeroDeRegistro += 1

                                ' This runs before the blank-to-empty conversion below, so a blank
                                ' date, RFC or NumEmpleado cell is still DBNull when the key is
                                ' built. It also runs before the column loop, so the loop can copy
                                ' the filled ClaveNomina into the header like any other column.
                                CreateClaveNomina(Row)

                                ' A blank cell reads as DBNull. In a column the header table has, it
                                ' becomes the empty text it shows, so validateFields runs the rules
                                ' for an empty value (RegistroPatronal with TipoContrato 01 to 08,
                                ' Banco with an account), and a rule reading another blank column
                                ' reads it as text.
                                For Each columna As DataColumn In dt.Columns
                                    If IsDBNull(Row(columna)) AndAlso NewCEMUA_HeaderRow.Table.Columns.Contains(columna.ColumnName) Then Row(columna) = String.Empty
                                Next

                                ' Columns are visited in spreadsheet order. validateFields writes
                                ' normalized values back into Row, so a rule that reads a sibling
                                ' column sees the padded value only if that column has already
                                ' been visited.
                                For Each columna As DataColumn In dt.Columns
                                    ' This is recorded before any work on the column, so a
                                    ' conversion or lookup exception is reported under this column
                                    ' name.
                                    ColumnNameCurrent = columna.ColumnName

                                    ' These are the columns allowed to be empty. The array is
                                    ' rebuilt for every column of every row, and both sides of the
                                    ' test are upper-cased, so "numseguridadsocial" and
                                    ' "NumSeguridadSocial" both match NUMSEGURIDADSOCIAL.
                                    Dim ColsOption As String() = {"NOCONTROL",
                                        "EMISORCURP",
                                        "CALLE",
                                        "NOEXTERIOR",
                                        "COLONIA",
                                        "MUNICIPIO",
                                        "ESTADO",
                                        "PAIS",
                                        "CODIGOPOSTAL",
                                        "PUESTO",
                                        "CONDICIONESDEPAGO",
                                        "SERIE",
                                        "SUCURSAL",
                                        "TIPODECAMBIO",
                                        "NOINTERIOR",
                                        "REFERENCIA",
                                        "LOCALIDAD",
                                        "EMAIL",
                                        "DEPARTAMENTO",
                                        "CLABE",
                                        "BANCO",
                                        "CUENTABANCARIA",
                                        "TIPOPERCEPCION_DEDUCCION",
                                        "CLAVE",
                                        "CONCEPTO",
                                        "IMPORTEGRAVADO",
                                        "IMPORTEEXENTO",
                                        "DIASINCAPACIDAD",
                                        "TIPOINCAPACIDAD",
                                        "DESCUENTOINCAPACIDAD",
                                        "DIASHORASEXTRA",
                                        "TIPOHORASEXTRA",
                                        "HORASEXTRA",
                                        "IMPORTEPAGADOHORASEXTRA",
                                        "ERRORMESSAGE",
                                        "CLAVENOMINA",
                                        "COMPROBANTEID",
                                        "COMPROBANTEBOOKID",
                                        "REGISTROPATRONAL",
                                        "NUMSEGURIDADSOCIAL",
                                        "ESPIRIT_EMPRESA",
                                        "ESPIRIT_SUCURSAL",
                                        "ESPIRIT_PERIODO",
                                        "ESPIRIT_TIPONOMINA",
                                        "RfcPatronOrigen".ToUpper(),
                                        "OrigenRecurso".ToUpper(),
                                        "MontoRecursoPropio".ToUpper(),
                                        "SubRFCLabora".ToUpper(),
                                        "SubPorcentajeTiempo".ToUpper(),
                                        "AccionValorMercado".ToUpper(),
                                        "AccionPrecioAlOtorgarse".ToUpper(),
                                        "JubTotalPagado".ToUpper(),
                                        "JubTotalParcialidad".ToUpper(),
                                        "JubMontoDiario".ToUpper(),
                                        "JubIngresoAcumulable".ToUpper(),
                                        "JubIngresoNoAcumulable".ToUpper(),
                                        "SepTotalPagado".ToUpper(),
                                        "SepNumAniosServicio".ToUpper(),
                                        "SepUltimoSueldoMensOrd".ToUpper(),
                                        "SepIngresoAcumulable".ToUpper(),
                                        "SepIngresoNoAcumulable".ToUpper(),
                                        "TipoOtroPago".ToUpper(),
                                        "OtroPagoClave".ToUpper(),
                                        "OtroPagoConcepto".ToUpper(),
                                        "OtroPagoImporte".ToUpper(),
                                        "OtroPagoSubsidioCausado".ToUpper(),
                                        "CompensacionSaldoAFavor".ToUpper(),
                                        "CompensacionAnio".ToUpper(),
                                        "CompensacionRemanenteSalFav".ToUpper()}

                                    ' The flag stays True except when a required column is empty.
                                    ' It then keeps validateFields from running on that value.
                                    Dim ColDateFormatValidation As Boolean = True
                                    'Verificar si la Columna actual es una de la lista 'ColsOption'
                                    If Not ColsOption.Contains(columna.ColumnName.ToUpper) Then
                                        If Not columna.ColumnName.Contains("Observaciones") Then
                                            If IsDBNull(Row(columna)) OrElse String.IsNullOrWhiteSpace(Row(columna).ToString) Then
                                                ' The empty-value message joins the row's other
                                                ' messages in Row("ErrorMessage"), which is copied
                                                ' to the header row last. ColDateFormatValidation
                                                ' then stops validateFields from running catalog
                                                ' checks on the empty value.
                                                Row("ErrorMessage") = String.Format("{0} (El valor de la columna {1} del NumEmpleado [" & Row("NumEmpleado") & "] esta vacio , verificar informacion.)", Row("ErrorMessage"), columna)
                                                ColDateFormatValidation = False
                                            End If
                                        End If
                                    End If

                                    ' validateFields runs only for columns that also exist in the
                                    ' header table (their blank cells are empty text by now), so a
                                    ' spreadsheet column the header table lacks is copied nowhere
                                    ' and never checked. It also runs before the copy below, so the
                                    ' header receives the padded and trimmed values that
                                    ' validateFields writes back into Row.
                                    If NewCEMUA_HeaderRow.Table.Columns.Contains(columna.ColumnName) AndAlso Not IsDBNull(Row(columna.ColumnName)) Then
                                        If ColDateFormatValidation Then
                                            Me.validateFields(Row, columna.ColumnName)
                                        End If

                                        ' A value that is only whitespace is not copied, so that
                                        ' header column keeps whatever the new row started with.
                                        If Not String.IsNullOrWhiteSpace(Row(columna.ColumnName).Trim) Then
                                            Dim Value As String = String.Empty

                                            ' String columns go through CLS_RegEx.CleanDiacritics
                                            ' with a pattern whose character class lists letters,
                                            ' digits, space and the characters _@&|,./- before
                                            ' being trimmed. Columns of any other type receive the
                                            ' cell text unchanged.
                                            If GetType(String).Equals(NewCEMUA_HeaderRow.Table.Columns(columna.ColumnName).DataType) Then
                                                Value = CLS_RegEx.CleanDiacritics(Row(columna.ColumnName), "[^_@&|a-zA-Z0-9 ,./-]").Trim
                                            Else
                                                Value = Row(columna.ColumnName)
                                            End If

                                            ' DateTime columns are parsed with the same
                                            ' CLS_DateTime.ParseExact used for ClaveNomina. Any
                                            ' other type gets the trimmed text, and DataRow
                                            ' converts it to the column's type. Text that cannot
                                            ' be converted throws, and the Catch reports it under
                                            ' ColumnNameCurrent and NumeroDeRegistro.
                                            If GetType(DateTime).Equals(NewCEMUA_HeaderRow.Table.Columns(columna.ColumnName).DataType) Then
                                                NewCEMUA_HeaderRow(columna.ColumnName) = CLS_DateTime.ParseExact(Value)
                                            Else
                                                NewCEMUA_HeaderRow(columna.ColumnName) = Value.Trim
                                            End If
                                        End If
                                    Else
                                        ' Reached only when the header table has no column with
                                        ' this name: a blank cell of an existing column is empty
                                        ' text by now. Spreadsheet columns FormaDePago and
                                        ' MetodoDePago are mapped to the header's FormaPago and
                                        ' MetodoPago names here.
                                        If Not IsDBNull(Row(columna.ColumnName)) Then
                                            ' The match is case-insensitive through ToUpper. Any
                                            ' other column that is missing from the header table
                                            ' is dropped without a message.
                                            Select Case columna.ColumnName.ToUpper
                                                Case "FORMADEPAGO"
                                                    NewCEMUA_HeaderRow("FormaPago") = Row(columna.ColumnName)
                                                Case "METODODEPAGO"
                                                    NewCEMUA_HeaderRow("MetodoPago") = Row(columna.ColumnName)
                                            End Select
                                        End If
                                    End If

                                Next

                                ' The same constant Version and the log id from the Save call
                                ' above are written to every header row, after the column copy, so
                                ' a spreadsheet column with either name is overwritten here.
                                NewCEMUA_HeaderRow("Version") = "2"
                                NewCEMUA_HeaderRow("IdBitacora") = NumPeriodoBitacora

                                ' The row is attached only here. An exception earlier in this
                                ' row's loop leaves it detached, and the whole import ends in the
                                ' Catch.
                                BookDataSet.HeaderTable.Rows.Add(NewCEMUA_HeaderRow)

                            End If
                        Next

                        ' The dataset is returned even when every row was skipped as blank and
                        ' HeaderTable is empty.
                        Return BookDataSet
                    End If

                Else
                    Return Nothing
                End If
            Catch ex As Exception

                ' Every exception, including one from CreateClaveNomina or the column renaming, is
                ' rethrown as one message naming the column and record number. On the first row
                ' ColumnNameCurrent is still empty when CreateClaveNomina fails, and on later rows
                ' it still holds the last column of the previous row.
                Dim Msg As New Text.StringBuilder

                Msg.AppendLine(String.Format("Favor de verificar la informacion de la columna {0}" &
                                             " del registro numero {1}{2}", ColumnNameCurrent, NumeroDeRegistro, vbCrLf))

                Msg.AppendLine(String.Format("El mensaje de error fue el siguiente: {0}", ex.Message & vbCrLf & ex.StackTrace))

                Throw New Exception(Msg.ToString)

            End Try

            ' Reached only when the log id is zero or less.
            Return Nothing
        End Function

        ''' <summary>
        ''' Fills ClaveNomina only while the cell is DBNull, which holds for every row that comes
        ''' through ImportDocument because the column is freshly added there. The key is the RFC,
        ''' the NumEmpleado, the start and end dates as yyyyMMdd, and the ConceptoPago. For example,
        ''' RFC "R", NumEmpleado "7" and ConceptoPago "Q" give "R7" followed by sixteen date digits
        ''' and then "Q".
        ''' </summary>
        Private Sub CreateClaveNomina(ByVal Row As DataRow)
            Try
                If IsDBNull(Row("ClaveNomina")) Then
                    Dim ClaveNomina As String
                    Dim FechaFinPago As DateTime
                    Dim FechaInicialPago As DateTime

                    ' Any failure in these two lookups, including a missing FechaFinalPago or
                    ' FechaInicialPago column, becomes the same message listing the accepted date
                    ' formats. The outer Catch then prefixes that message again.
                    Try
                        FechaFinPago = CLS_DateTime.ParseExact(Row("FechaFinalPago"))
                        FechaInicialPago = CLS_DateTime.ParseExact(Row("FechaInicialPago"))
                    Catch ex As Exception
                        Dim ExpectedFormat As String = CLS_DateTime.GetCurrentDateFormats

                        Throw New Exception("Favor de verificar los campos FechaFinalPago y FechaInicialPago" &
                                            " el formato esperado es el siguiente : " &
                                            ExpectedFormat & " ")
                    End Try

                    ' The start date comes before the end date, even though the end date is parsed
                    ' first. Trim applies only to the ends of the joined key, so spaces inside RFC
                    ' or NumEmpleado stay in it.
                    ClaveNomina = Row("RFC") + Row("NumEmpleado") + FechaInicialPago.ToString("yyyyMMdd") + FechaFinPago.ToString("yyyyMMdd") + Row("ConceptoPago").ToString

                    Row("ClaveNomina") = ClaveNomina.Trim
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al tratar de crear ClaveNomina : {0} ", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Dispatches on the trimmed, upper-cased column name, and a name with no Case does
        ''' nothing. Each branch pads or cuts its own value in place through the ByRef row and adds
        ''' a message when a rule fails. Branches read sibling columns such as NumEmpleado,
        ''' TipoMovimiento, TipoContrato and TipoOtroPago by name, so those columns must exist in
        ''' the table, or an ArgumentException is thrown.
        ''' </summary>
        Public Sub validateFields(ByRef Row As DataRow, ByVal ColumnName As String)
            Select Case ColumnName.Trim.ToUpper
                Case "BANCO"
                    ' Banco is one of the columns allowed to be empty, so an empty value reaches
                    ' this method and goes to the Else branch. A non-empty value keeps its last
                    ' three characters or is left-padded to three: "2" becomes "002" and "12345"
                    ' becomes "345" before the catalog lookup.
                    If Not String.IsNullOrWhiteSpace(Row("Banco")) Then
                        Row("Banco") = AjustaCaracteres(Row("Banco").ToString, 3)

                        If SatBancosBAL Is Nothing Then SatBancosBAL = New CLS_SATBancosBAL
                        If Not (SatBancosBAL.ExisteEnCatalogo(Row("Banco"))) Then
                            Dim ErrorMessage As String = "Verificar el campo Banco " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("Banco") & " no existe en el catalogo de bancos. "

                            ' This assign-or-append pattern repeats in every branch. The first
                            ' message replaces the DBNull, and later ones are appended only if
                            ' that exact text is not already present, so running the same rule
                            ' twice on a row adds nothing. Each message ends with a space, so
                            ' appended messages stay separated.
                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    Else
                        ' This fires only for an empty Banco together with a trimmed
                        ' CuentaBancaria of 11, 15 or 16 characters. For example, Banco "" with
                        ' CuentaBancaria "12345678901" gets the message, while an empty Banco with
                        ' an 18-character account passes.
                        If String.IsNullOrEmpty(Row("Banco")) AndAlso Not String.IsNullOrEmpty(Row.Item("CuentaBancaria").ToString.Trim) AndAlso
                            (Row.Item("CuentaBancaria").ToString.Trim.Length = 11 OrElse
                            Row.Item("CuentaBancaria").ToString.Trim.Length = 15 OrElse
                            Row.Item("CuentaBancaria").ToString.Trim.Length = 16) Then
                            Dim ErrorMessage As String = "Verificar el campo Banco " &
                                     "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                     "] el campo banco está vacio y especificó una cuenta bancaria. Debe existir una clave de banco. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' There is no empty guard and no padding. When the call comes from LoadExcelFile
                ' an empty value never gets here, because ClaveEntFed is not in ColsOption and its
                ' empty-value message stops validation. The value is looked up exactly as written.
                Case "CLAVEENTFED"
                    If SatEstadosBAL Is Nothing Then SatEstadosBAL = New CLS_SATEstadosBAL
                    If Not (SatEstadosBAL.ExisteEnCatalogo(Row("ClaveEntFed"))) Then
                        Dim ErrorMessage As String = "Verificar el campo ClaveEntFeds " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("ClaveEntFed") & " no existe en el catalogo de Estados. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' The lookup runs only for a non-empty value, and the value is not padded.
                Case "ORIGENRECURSO"
                    If Not String.IsNullOrWhiteSpace(Row("OrigenRecurso")) Then
                        If SatOrigenRecursoBAL Is Nothing Then SatOrigenRecursoBAL = New CLS_SATOrigenRecursoBAL

                        If Not (SatOrigenRecursoBAL.ExisteEnCatalogo(Row("OrigenRecurso"))) Then
                            Dim ErrorMessage As String = "Verificar el campo OrigenRecurso " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("OrigenRecurso") & " no existe en el catalogo de OrigenRecurso. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' The value is padded or cut to two characters before the lookup, so "4" is looked
                ' up and stored as "04".
                Case "PERIODICIDADPAGO"
                    Row("PeriodicidadPago") = AjustaCaracteres(Row("PeriodicidadPago").ToString, 2)

                    If SatPeriodicidadPagoBAL Is Nothing Then SatPeriodicidadPagoBAL = New CLS_SATPeriodicidadPagoBAL

                    If Not (SatPeriodicidadPagoBAL.ExisteEnCatalogo(Row("PeriodicidadPago"))) Then
                        Dim ErrorMessage As String = "Verificar el campo PeriodicidadPago " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] el valor " & Row("PeriodicidadPago") & " no existe en el catalogo de PeriodicidadPago. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' The value is looked up as written, with no padding, so "1" and "01" are
                ' different lookups. An empty value skips the lookup.
                Case "RIESGOPUESTO"
                    If Not String.IsNullOrWhiteSpace(Row("RiesgoPuesto")) Then
                        If SatRiesgoPuestoBAL Is Nothing Then SatRiesgoPuestoBAL = New CLS_SATRiesgoPuestoBAL
                        If Not (SatRiesgoPuestoBAL.ExisteEnCatalogo(Row("RiesgoPuesto"))) Then
                            Dim ErrorMessage As String = "Verificar el campo RiesgoPuesto " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("RiesgoPuesto") & " no existe en el catalogo de RiesgoPuesto. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' The padded value is written back into the row. The RegistroPatronal and
                ' TipoRegimen rules pad TipoContrato again themselves, so they give the same
                ' result whether or not this column was visited first.
                Case "TIPOCONTRATO"
                    Row("TipoContrato") = AjustaCaracteres(Row("TipoContrato").ToString, 2)
                    If SatTipoContratoBAL Is Nothing Then SatTipoContratoBAL = New CLS_SATTipoContratoBAL
                    If Not (SatTipoContratoBAL.ExisteEnCatalogo(Row("TipoContrato"))) Then
                        Dim ErrorMessage As String = "Verificar el campo TipoContrato " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("TipoContrato") & " no existe en el catalogo de TipoContrato. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' A non-empty RegistroPatronal together with TipoContrato 09, 10 or 99 is flagged.
                ' An empty RegistroPatronal together with 01 through 08 is flagged. Any other
                ' contract value passes in both cases, for example "3" padded to "03" with an
                ' empty RegistroPatronal is flagged.
                Case "REGISTROPATRONAL"
                    If Not String.IsNullOrWhiteSpace(Row("RegistroPatronal")) Then
                        Dim TipoDeContratoCEMUA As String = AjustaCaracteres(Row("TipoContrato"), 2)
                        Select Case TipoDeContratoCEMUA
                            Case "09", "10", "99"
                                Dim ErrorMessage As String = "Verificar el campo RegistroPatronal " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] debe ir vacío si el TipoContrato es 09, 10, 99. "

                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = ErrorMessage
                                Else
                                    If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                        Row("ErrorMessage") += ErrorMessage
                                    End If
                                End If
                        End Select
                    Else
                        If String.IsNullOrWhiteSpace(Row("RegistroPatronal")) Then
                            Select Case AjustaCaracteres(Row("TipoContrato"), 2)
                                Case "01", "02", "03", "04", "05",
                                    "06", "07", "08"
                                    Dim ErrorMessage As String = "Verificar el campo RegistroPatronal " &
                                        "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                        "] no debe ir vacío si el TipoContrato es entre 01 y 08. "

                                    If IsDBNull(Row("ErrorMessage")) Then
                                        Row("ErrorMessage") = ErrorMessage
                                    Else
                                        If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                            Row("ErrorMessage") += ErrorMessage
                                        End If
                                    End If
                            End Select
                        End If
                    End If
                ' Only TipoMovimiento "P" is checked. The key is compared trimmed but not padded,
                ' so "19" matches "019" only if the TipoPercepcion_Deduccion column came earlier
                ' in the sheet and was already padded to three characters.
                Case "TIPOMOVIMIENTO"
                    If Row("TipoMovimiento").ToString.Trim = "P" Then
                        Select Case Row("TipoPercepcion_Deduccion").ToString.Trim
                            Case "019"
                                Dim ErrorMessage As String = "Verificar el campo TipoMovimiento " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("TipoMovimiento") & " debe ser 'H' cuando la clave de Percepción sea 019. "

                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = ErrorMessage
                                Else
                                    If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                        Row("ErrorMessage") += ErrorMessage
                                    End If
                                End If
                            Case "014"
                                Dim ErrorMessage As String = "Verificar el campo TipoMovimiento " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("TipoMovimiento") & " debe ser 'I' cuando la clave de Percepción sea 014. "

                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = ErrorMessage
                                Else
                                    If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                        Row("ErrorMessage") += ErrorMessage
                                    End If
                                End If
                        End Select
                    End If
                Case "TIPOPERCEPCION_DEDUCCION"
                    Select Case Row("TipoMovimiento").ToString.Trim
                        Case "D", "I"
                            Row("TipoPercepcion_Deduccion") = AjustaCaracteres(Row("TipoPercepcion_Deduccion").ToString, 3)

                            If SatTipoDeduccionBAL Is Nothing Then SatTipoDeduccionBAL = New CLS_SATTipoDeduccionBAL

                            If Not (SatTipoDeduccionBAL.ExisteEnCatalogo(Row("TipoPercepcion_Deduccion"))) Then
                                Dim ErrorMessage As String = "Verificar el campo TipoPercepcion_Deduccion " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("TipoPercepcion_Deduccion") & " no existe en el catalogo de TipoDeduccion. "

                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = ErrorMessage
                                Else
                                    If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                        Row("ErrorMessage") += ErrorMessage
                                    End If
                                End If
                            End If

                        Case "P", "H", "O", "S"
                            Row("TipoPercepcion_Deduccion") = AjustaCaracteres(Row("TipoPercepcion_Deduccion").ToString, 3)

                            If SatTipoPercepcionBAL Is Nothing Then SatTipoPercepcionBAL = New CLS_SATTipoPercepcionBAL

                            If Not (SatTipoPercepcionBAL.ExisteEnCatalogo(Row("TipoPercepcion_Deduccion"))) Then
                                Dim ErrorMessage As String = "Verificar el campo TipoPercepcion_Deduccion " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("TipoPercepcion_Deduccion") & " no existe en el catalogo de TipoPercepcion. "

                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = ErrorMessage
                                Else
                                    If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                        Row("ErrorMessage") += ErrorMessage
                                    End If
                                End If
                            End If
                        Case Else
                            Dim ErrorMessage As String = "Verificar el campo TipoMovimiento " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("TipoMovimiento") & " no es un valor válido. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                    End Select
                ' This applies only to rows with TipoMovimiento "H", where the value is padded to
                ' two characters before the lookup. For other movements the value is not touched.
                Case "TIPOHORASEXTRA"
                    If Row("TipoMovimiento").ToString.Trim = "H" Then
                        Row("TipoHorasExtra") = AjustaCaracteres(Row("TipoHorasExtra").ToString, 2)

                        If SatTipoHorasExtraBAL Is Nothing Then SatTipoHorasExtraBAL = New CLS_SATTipoHorasBAL

                        If Not (SatTipoHorasExtraBAL.ExisteEnCatalogo(Row("TipoHorasExtra"))) Then
                            Dim ErrorMessage As String = "Verificar el campo TipoHorasExtra " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("TipoHorasExtra") & " no existe en el catalogo de TipoHorasExtra. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' Val reads the leading number and stops at the first character that cannot belong
                ' to it, so "abc" gives 0 and is flagged, while "2x" gives 2 and passes.
                Case "DIASHORASEXTRA"
                    If Row("TipoMovimiento").ToString.Trim = "H" AndAlso
                        (String.IsNullOrWhiteSpace(Row("DiasHorasExtra")) OrElse Val(Row("DiasHorasExtra").ToString.Trim) <= 0.0) Then
                        Dim ErrorMessage As String = "Verificar el campo DiasHorasExtra " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] debe ser mayor a cero. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' This applies only to TipoMovimiento "I". AjustaCaracteres returns an empty value
                ' unchanged, so an empty TipoIncapacidad fails the catalog lookup, and if the key
                ' is "014" it also gets the second message below.
                Case "TIPOINCAPACIDAD"
                    If Row("TipoMovimiento").ToString.Trim = "I" Then
                        Row("TipoIncapacidad") = AjustaCaracteres(Row("TipoIncapacidad").ToString, 2)

                        If SatTipoIncapacidadBAL Is Nothing Then SatTipoIncapacidadBAL = New CLS_SATTipoIncapacidadBAL
                        If Not (SatTipoIncapacidadBAL.ExisteEnCatalogo(Row("TipoIncapacidad"))) Then
                            Dim ErrorMessage As String = "Verificar el campo TipoIncapacidad " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("TipoIncapacidad") & " no existe en el catalogo de TipoIncapacidad. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                        If Not String.IsNullOrWhiteSpace(Row("TipoPercepcion_Deduccion")) AndAlso Row("TipoPercepcion_Deduccion") = "014" AndAlso
                            String.IsNullOrWhiteSpace(Row("TipoIncapacidad")) Then
                            Dim ErrorMessage As String = "Verificar el campo TipoIncapacidad " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] no debe ir vacío cuando TipoPercepcion_Deduccion sea 014 y TipoMovimiento sea I. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' An empty DiasIncapacidad passes, and only a numeric value of zero or less is
                ' flagged. The comparison with 0 is late-bound on the cell, so non-numeric text
                ' throws, and LoadExcelFile reports that under this column.
                Case "DIASINCAPACIDAD"
                    If Row("TipoMovimiento").ToString.Trim = "I" AndAlso AjustaCaracteres(Row("TipoPercepcion_Deduccion").ToString, 3) = "014" Then
                        If Not String.IsNullOrWhiteSpace(Row("DiasIncapacidad")) AndAlso Row("DiasIncapacidad") <= 0 Then
                            Dim ErrorMessage As String = "Verificar el campo DiasIncapacidad " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] no debe ir en 0 cuando TipoPercepcion_Deduccion sea 014 y TipoMovimiento sea I. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' Unlike DiasIncapacidad, an empty value is also flagged here. Both rules apply
                ' only when TipoMovimiento is "I" and the key padded to three characters is "014".
                Case "DESCUENTOINCAPACIDAD"
                    If Row("TipoMovimiento").ToString.Trim = "I" AndAlso AjustaCaracteres(Row("TipoPercepcion_Deduccion").ToString, 3) = "014" Then
                        If String.IsNullOrWhiteSpace(Row("DescuentoIncapacidad")) OrElse Row("DescuentoIncapacidad") <= 0 Then
                            Dim ErrorMessage As String = "Verificar el campo DescuentoIncapacidad " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] no debe ir en 0 cuando TipoPercepcion_Deduccion sea 014 y TipoMovimiento sea I. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' The value is padded to two characters and looked up only when it is not empty.
                Case "TIPOJORNADA"
                    If Not String.IsNullOrWhiteSpace(Row("TipoJornada")) Then
                        Row("TipoJornada") = AjustaCaracteres(Row("TipoJornada").ToString, 2)

                        If SatTipoJornadaBAL Is Nothing Then SatTipoJornadaBAL = New CLS_SATTipoJornadaBAL
                        If Not (SatTipoJornadaBAL.ExisteEnCatalogo(Row("TipoJornada"))) Then
                            Dim ErrorMessage As String = "Verificar el campo TipoJornada " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                    "] el valor " & Row("TipoJornada") & " no existe en el catalogo de TipoJornada. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' The value is looked up as written, with no padding and no empty guard. An empty
                ' value is stopped earlier in LoadExcelFile because TipoNomina is not in
                ' ColsOption.
                Case "TIPONOMINA"
                    If SatTipoNominaBAL Is Nothing Then SatTipoNominaBAL = New CLS_SATTipoNominaBAL
                    If Not (SatTipoNominaBAL.ExisteEnCatalogo(Row("TipoNomina"))) Then
                        Dim ErrorMessage As String = "Verificar el campo TipoNomima " &
                                        "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                        "] el valor " & Row("TipoNomina") & " no existe en el catalogo de TipoNomina. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' This applies only to TipoMovimiento "O" with a non-empty value, which is padded
                ' or cut to three characters, so "1" is stored and looked up as "001".
                Case "TIPOOTROPAGO"
                    If Row("TipoMovimiento").ToString.Trim = "O" AndAlso
                        Not String.IsNullOrWhiteSpace(Row("TipoOtroPago")) Then
                        Row("TipoOtroPago") = AjustaCaracteres(Row("TipoOtroPago").ToString, 3)
                        If SatTipoOtroPagoBAL Is Nothing Then SatTipoOtroPagoBAL = New CLS_SATTipoOtroPagoBAL
                        If Not (SatTipoOtroPagoBAL.ExisteEnCatalogo(Row("TipoOtroPago"))) Then
                            Dim ErrorMessage As String = "Verificar el campo TipoOtroPago " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                 "] el valor " & Row("TipoOtroPago") & " no existe en el catalogo de TipoOtroPago. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' OtroPagoConcepto is in ColsOption, so its empty value reaches this method. It is
                ' flagged only on rows whose TipoMovimiento is "O".
                Case "OTROPAGOCONCEPTO"
                    If Row("TipoMovimiento").ToString.Trim = "O" AndAlso
                        String.IsNullOrWhiteSpace(Row("OtroPagoConcepto")) Then
                        Dim ErrorMessage As String = "Verificar el campo OtroPagoConcepto " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] no debe ir vacío. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' For TipoMovimiento "O", a trimmed value shorter than three characters is
                ' left-padded with zeros without any message: "7" becomes "007" and an empty value
                ' becomes "000". A value longer than 15 characters is flagged, and lengths 3
                ' through 15 are left as they are.
                Case "OTROPAGOCLAVE"
                    If Row("TipoMovimiento").ToString.Trim = "O" AndAlso
                        (Row("OtroPagoClave").ToString.Trim.Length < 3 OrElse Row("OtroPagoClave").ToString.Trim.Length > 15) Then

                        If Row("OtroPagoClave").ToString.Trim.Length < 3 Then
                            Row("OtroPagoClave") = Row("OtroPagoClave").ToString.Trim.PadLeft(3, "0"c)
                        Else
                            Dim ErrorMessage As String = "Verificar el campo OtroPagoClave " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("OtroPagoClave") & " debe tener una longitud entre 3 y 15 caracteres. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' For TipoMovimiento "O", an empty value or one with a numeric value of zero or
                ' less is flagged, unless TipoOtroPago padded to three characters is "002". So "2"
                ' or "002" accept a zero amount.
                Case "OTROPAGOIMPORTE"
                    If Row("TipoMovimiento").ToString.Trim = "O" Then
                        If (IsDBNull(Row("OtroPagoImporte")) OrElse String.IsNullOrWhiteSpace(Row("OtroPagoImporte"))) OrElse Val(Row("OtroPagoImporte").ToString.Trim) <= 0.0 Then
                            If AjustaCaracteres(Row("TipoOtroPago"), 3) <> "002" Then
                                Dim ErrorMessage As String = "Verificar el campo OtroPagoImporte " &
                                    "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] no debe ir vacío. "

                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = ErrorMessage
                                Else
                                    If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                        Row("ErrorMessage") += ErrorMessage
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case "OTROPAGOSUBSIDIOCAUSADO"
                    If (Row("TipoMovimiento").ToString.Trim = "O" AndAlso
                       Not (IsDBNull(Row("OtroPagoSubsidioCausado")) OrElse String.IsNullOrWhiteSpace(Row("OtroPagoSubsidioCausado")) OrElse
                        Val(Row("OtroPagoSubsidioCausado").ToString.Trim) <> 0.0 OrElse AjustaCaracteres(Row("TipoOtroPago"), 3) <> "002")) Then

                        Dim ErrorMessage As String = "Verificar el campo OtroPagoSubsidioCausado " &
                           "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                           "] el valor " & Row("OtroPagoSubsidioCausado") & " debe ser mayor a 0.00 cuando TipoOtroPago sea 002. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If

                    ElseIf (Not (IsDBNull(Row("OtroPagoSubsidioCausado")) OrElse String.IsNullOrWhiteSpace(Row("OtroPagoSubsidioCausado")) OrElse
                       Val(Row("OtroPagoSubsidioCausado").ToString.Trim) <= 0.0 OrElse String.IsNullOrWhiteSpace(Row("TipoOtroPago")) OrElse
                       AjustaCaracteres(Row("TipoOtroPago"), 3) = "002")) Then
                        Dim ErrorMessage As String = "Verificar el campo OtroPagoSubsidioCausado " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] el valor " & Row("OtroPagoSubsidioCausado") & " debe ser 0.00 cuando TipoOtroPago sea diferente de 002. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                Case "COMPENSACIONSALDOAFAVOR"
                    If Not (IsDBNull(Row("CompensacionSaldoAFavor")) OrElse String.IsNullOrWhiteSpace(Row("CompensacionSaldoAFavor")) OrElse
                       Val(Row("CompensacionSaldoAFavor").ToString.Trim) <> 0.0 OrElse String.IsNullOrWhiteSpace(Row("TipoOtroPago")) OrElse AjustaCaracteres(Row("TipoOtroPago"), 3) <> "004") Then
                        Dim ErrorMessage As String = "Verificar el campo CompensacionSaldoAFavor " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                 "] el valor " & Row("CompensacionSaldoAFavor") & " debe ser mayor a 0.00 cuando TipoOtroPago sea 004. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                Case "COMPENSACIONANIO"
                    If Not (IsDBNull(Row("CompensacionAnio")) OrElse String.IsNullOrWhiteSpace(Row("CompensacionAnio")) OrElse
                        Val(Row("CompensacionAnio").ToString.Trim) <> 0.0 OrElse String.IsNullOrWhiteSpace(Row("TipoOtroPago")) OrElse
                        AjustaCaracteres(Row("TipoOtroPago"), 3) <> "004") Then
                        Dim ErrorMessage As String = "Verificar el campo CompensacionAnio " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] el valor " & Row("CompensacionAnio") & " debe ser mayor a 0 cuando TipoOtroPago sea 004. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' The padded value is written back before the lookup. The TipoContrato cross-check
                ' runs only when the catalog accepts the value.
                Case "TIPOREGIMEN"
                    Row("TipoRegimen") = AjustaCaracteres(Row("TipoRegimen").ToString, 2)

                    If SatTipoRegimenBAL Is Nothing Then SatTipoRegimenBAL = New CLS_SATTipoRegimenBAL
                    If Not (SatTipoRegimenBAL.ExisteEnCatalogo(Row("TipoRegimen"))) Then
                        Dim ErrorMessage As String = "Verificar el campo TipoRegimen " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] el valor " & Row("TipoRegimen") & " no existe en el catalogo de TipoRegimen. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    Else
                        ' Regimen 02, 03 or 04 is rejected with contract 09, 10 or 99. Regimen 05
                        ' through 11 or 99 is rejected with contract 01 through 08. Any other
                        ' regimen, such as 01, has no contract check. For example, regimen "2"
                        ' padded to "02" with contract "99" is flagged.
                        Select Case Row("TipoRegimen")
                            Case "02", "03", "04"
                                Select Case AjustaCaracteres(Row("TipoContrato"), 2)
                                    Case "09", "10", "99"
                                        Dim ErrorMessage As String = "Verificar el campo TipoRegimen " &
                                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                            "] el valor " & Row("Tiporegimen") & " sólo es válido si TipoContrato tiene un valor entre 01 y 08. "

                                        If IsDBNull(Row("ErrorMessage")) Then
                                            Row("ErrorMessage") = ErrorMessage
                                        Else
                                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                                Row("ErrorMessage") += ErrorMessage
                                            End If
                                        End If
                                End Select
                            Case "05", "06", "07", "08", "09", "10", "11", "99"
                                Select Case AjustaCaracteres(Row("TipoContrato"), 2)
                                    Case "01", "02", "03", "04", "05",
                                        "06", "07", "08"
                                        Dim ErrorMessage As String = "Verificar el campo TipoRegimen " &
                                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                            "] el valor " & Row("Tiporegimen") & " sólo es válido si TipoContrato tiene un valor entre 09 y 99. "

                                        If IsDBNull(Row("ErrorMessage")) Then
                                            Row("ErrorMessage") = ErrorMessage
                                        Else
                                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                                Row("ErrorMessage") += ErrorMessage
                                            End If
                                        End If
                                End Select
                        End Select
                    End If
                ' A trimmed value shorter than 10 characters is padded to 11 with no message, so
                ' "12345" becomes "00000012345". An empty value stays empty because
                ' AjustaCaracteres returns it unchanged. Longer values pass only at lengths 10,
                ' 11, 15, 16 or 18, with carriage returns removed for counting only, so a
                ' 12-character value is flagged.
                Case "CUENTABANCARIA"
                    If Row("CuentaBancaria").ToString.Trim.Length < 10 Then
                        Row("CuentaBancaria") = AjustaCaracteres(Row("CuentaBancaria").ToString.Trim, 11)
                    ElseIf Not (IsDBNull(Row("CuentaBancaria")) OrElse String.IsNullOrWhiteSpace(Row("CuentaBancaria").ToString.Trim) OrElse
                        CStr(Row("CuentaBancaria")).Trim.Replace(vbCr, "").Length = 10 OrElse CStr(Row("CuentaBancaria")).Trim.Replace(vbCr, "").Length = 11 OrElse
                        CStr(Row("CuentaBancaria")).Trim.Replace(vbCr, "").Length = 15 OrElse CStr(Row("CuentaBancaria")).Trim.Replace(vbCr, "").Length = 16 OrElse
                        CStr(Row("CuentaBancaria")).Trim.Replace(vbCr, "").Length = 18) Then
                        Dim ErrorMessage As String = "Verificar el campo CuentaBancaria " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] la longitud del valor " & Row("CuentaBancaria").ToString.Trim &
                            " debe ser de 11, 15, 16 o 18 digitos. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                    ' Only an 18-character trimmed value gets the CLABE check-digit test, which is
                    ' done by CLS_Banco over its characters. This runs even when the length check
                    ' above already passed it.
                    If Row("CuentaBancaria").ToString.Trim.Length = 18 Then
                        Dim SatBancos As New CLS_Banco
                        If Not SatBancos.EsDigitoVerificadorClabeCorrecto(Row("CuentaBancaria").ToString.Trim.ToCharArray) Then
                            Dim ErrorMessage As String = "Verificar el campo CuentaBancaria " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el dígito de control de la CLABE es incorrecto. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' A non-empty value must have exactly 18 characters after trimming and removing
                ' carriage returns. No check-digit test is done for this column.
                Case "CLABE"
                    If Not (IsDBNull(Row("CLABE")) OrElse String.IsNullOrWhiteSpace(Row("CLABE")) OrElse
                        CStr(Row("CLABE")).Trim.Replace(vbCr, "").Length = 18) Then
                        Dim ErrorMessage As String = "Verificar el campo CLABE " &
                            "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                            "] el valor " & Row("CLABE") & " no es valido. "

                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = ErrorMessage
                        Else
                            If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                ' This calls the private one-argument overload, which pads to at least three
                ' characters but never cuts, so "5" becomes "005" and "1234" stays "1234". This
                ' differs from AjustaCaracteres, which keeps only the rightmost characters.
                Case "CLAVE"
                    Row("Clave") = Me.validateFields(Row("Clave"))
                ' The length is counted on the trimmed value, so surrounding spaces do not affect
                ' it. Only the length is checked.
                Case "CURP"
                    If Not (IsDBNull(Row("CURP")) OrElse String.IsNullOrWhiteSpace(Row("CURP"))) Then
                        Dim CURP As String = Row("CURP")
                        If CURP.Trim.Length <> 18 Then
                            Dim ErrorMessage As String = "Verificar el campo CURP " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("CURP") & " no es valido o verificar" &
                                " la longitud, debe ser de 18 caracteres. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
                ' The length is counted on the value as stored, without trimming. Only a length of
                ' exactly 13 passes.
                Case "RFC"
                    If Not (IsDBNull(Row("RFC")) OrElse String.IsNullOrWhiteSpace(Row("RFC"))) Then
                        Dim RFC As String = Row("RFC")
                        If RFC.Length <> 13 Then
                            Dim ErrorMessage As String = "Verificar el campo RFC " &
                                "del NumEmpleado [" & Row("NumEmpleado").ToString.Trim &
                                "] el valor " & Row("RFC") & " no es valido o verificar" &
                                " la longitud, debe ser de 13 caracteres. "

                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = ErrorMessage
                            Else
                                If Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Private overload used for Clave. It trims the value and left-pads it with zeros until it
        ''' has three characters, so an empty value gives "000". Values of three or more characters
        ''' are returned trimmed and otherwise unchanged.
        ''' </summary>
        Private Function validateFields(ByVal RowValue As Object) As String
            Dim ValueReturn As String = String.Empty

            ValueReturn = RowValue.ToString.Trim
            If ValueReturn.Length < 3 Then
                While ValueReturn.Length < 3
                    ValueReturn = String.Format("0{0}", ValueReturn)
                End While
            End If

            Return ValueReturn
        End Function

        ''' <summary>
        ''' Returns True as soon as any cell in the row, in any column, holds non-whitespace text. A
        ''' row that is DBNull or whitespace everywhere returns False and is skipped by
        ''' LoadExcelFile. The columns added by ImportDocument are still DBNull at this point, so
        ''' they do not make a blank row count.
        ''' </summary>
        Private Function ValidateRow(ByVal row As DataRow) As Boolean
            For Each col As DataColumn In row.Table.Columns
                If Not IsDBNull(row(col)) AndAlso Not String.IsNullOrWhiteSpace(row(col)) Then
                    Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Forces a value to a fixed width: shorter text is left-padded with zeros and longer text
        ''' keeps its rightmost characters. For example, ("7", 2) gives "07", ("1234", 3) gives
        ''' "234" and ("12", 2) gives "12". An empty or Nothing value, or a width of zero or less,
        ''' is returned unchanged.
        ''' </summary>
        Public Function AjustaCaracteres(ByVal Cadena As String, ByVal NumeroDeCaracteres As Integer) As String
            Dim ValorAjustado As String = Cadena

            If Not (String.IsNullOrEmpty(Cadena) OrElse NumeroDeCaracteres <= 0) Then
                If Cadena.Length < NumeroDeCaracteres Then
                    ValorAjustado = New String("0"c, NumeroDeCaracteres - Cadena.Length) + Cadena
                Else
                    ValorAjustado = Cadena.Substring(Cadena.Length - NumeroDeCaracteres)
                End If
            End If

            Return ValorAjustado
        End Function

        ''' <summary>
        ''' Replaces Ü and ü with U and u and removes spaces, so "Num Empleado" becomes
        ''' "NumEmpleado". Other accented letters are left as they are. If two headers end up with
        ''' the same name, the rename throws, and LoadExcelFile reports it under an empty column
        ''' name as record 1.
        ''' </summary>
        Private Sub SetAndVerifyColumnNameAtFileInput(ByRef dt As DataTable)
            For Each columna As DataColumn In dt.Columns
                'Verificar todos los caracteres especiales de la columna actual
                columna.ColumnName = columna.ColumnName.Replace("Ü", "U")
                columna.ColumnName = columna.ColumnName.Replace("ü", "u")
                columna.ColumnName = columna.ColumnName.Replace(" ", "")
            Next
        End Sub

    End Class

End Namespace
