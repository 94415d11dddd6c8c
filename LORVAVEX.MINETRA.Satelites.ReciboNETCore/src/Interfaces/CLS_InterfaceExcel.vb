Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.CatalogosNomina.CLS_Catalogos
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports System.Text

Namespace Interfaces
    ''' <summary>
    ''' Turns an Excel sheet of payroll movements into eRecibos header rows. Empty required cells
    ''' and failed catalogue checks are written into each row's ErrorMessage instead of rejecting
    ''' the row. ImportDocument loads the sheet and SaveDocument writes the resulting dataset, in
    ''' that order.
    ''' </summary>
    Public Class CLS_InterfaceExcel

        ''' <summary>
        ''' BookDataSet is replaced by the loaded dataset. It becomes Nothing when the sheet has no
        ''' rows or the log entry gets no id.
        ''' </summary>
        Public Sub ImportDocument(ByVal ExcelPath As String, ByRef BookDataSet As CLS_BookDataset)

            Try
                ' Cells are read as text, which the later string handling (CStr, Trim, length
                ' checks) relies on.
                Dim DS As DataSet = CLS_Excel.GetExcelData(ExcelPath, AsText:=True)

                ' Only the first sheet is imported.
                Dim DT As DataTable = DS.Tables(0)

                ' The four added columns come after every sheet column, so the loop in
                ' LoadExcelFile visits them last. A sheet that already has a column with one of
                ' these names makes Add throw.
                Dim ColClaveNomina As DataColumn = New DataColumn("ClaveNomina")
                DT.Columns.Add(ColClaveNomina)

                Dim ColErrorMessage As DataColumn = New DataColumn("ErrorMessage")
                DT.Columns.Add(ColErrorMessage)

                Dim ColComprobanteId As DataColumn = New DataColumn("ComprobanteId")
                DT.Columns.Add(ColComprobanteId)

                Dim ColComprobanteBookId As DataColumn = New DataColumn("ComprobanteBookId")
                DT.Columns.Add(ColComprobanteBookId)

                BookDataSet = LoadExcelFile(DT, ExcelPath)

            Catch ex As Exception
                ' Callers get a plain Exception that carries only the original message.
                Throw New Exception(ex.Message)
            End Try
        End Sub

        Public Sub SaveDocument(ByRef BookDataSet As CLS_BookDataset)
            Try
                ' On failure, the stack trace is appended to the message, unlike ImportDocument.
                BookDataSet.Update()
            Catch ex As Exception
                Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End Sub

        ''' <summary>
        ''' One log entry is saved before any row is processed, and its id is stamped on every
        ''' header row. Rows whose cells are all empty are skipped.
        ''' </summary>
        Private Function LoadExcelFile(ByRef dt As DataTable, ByVal FileName As String) As CLS_BookDataset

            ' These are declared outside the Try so the Catch can report the column and row being
            ' processed when something failed.
            Dim ColumnName As String = String.Empty
            Dim count As Integer = 1
            Try

                If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                    ' Headers are normalized before any lookup by name, so "Num Empleado" already
                    ' matches NumEmpleado.
                    SetAndVerifyColumnNameAtFileInput(dt)
                    Dim BitacoraBAL As New CLS_BitacoraBAL
                    Dim ReciboBAL As New CLS_ReciboBAL()
                    ' NumRegistros counts every sheet row, including blank ones that ValidateRow
                    ' skips later.
                    Dim BitacoraId As Integer = BitacoraBAL.Save(dt, FileName)
                    If BitacoraId > 0 Then
                        Dim BookDataSet As New CLS_BookDataset("eRecibos", "1>2")

                        For Each row As DataRow In dt.Rows
                            ' Blank rows do not increment count, so the row numbers in error
                            ' messages skip them.
                            If ValidateRow(row) Then
                                Dim HeaderRow As DataRow = BookDataSet.HeaderTable.NewRow()
                                ' count starts at 1 and rises before each row, so the first data
                                ' row is reported as 2. This matches a sheet whose headers sit on
                                ' row 1.
                                count += 1
                                ' ClaveNomina is filled on the source row before the column loop
                                ' so the loop copies it like any other column.
                                CreateClaveNomina(row)
                                For Each Col As DataColumn In dt.Columns
                                    ColumnName = Col.ColumnName
                                    ' Columns in this list may be empty. An empty cell in any
                                    ' other column adds a message naming the column and the RFC.
                                    ' The comparison is on the upper-cased name, so case does not
                                    ' matter.
                                    Dim Columns() As String = {"PUESTO", "MUNICIPIO", "NOEXTERIOR", "CONDICIONESDEPAGO", "SERIE", "SUCURSAL", "TIPODECAMBIO", "NOINTERIOR", "REFERENCIA", "LOCALIDAD", "EMAIL", "DEPARTAMENTO", "CLABE", "BANCO", "TIPOPERCEPCION_DEDUCCION", "CLAVE", "CONCEPTO", "IMPORTEGRAVADO", "IMPORTEEXENTO", "DIASINCAPACIDAD", "TIPOINCAPACIDAD", "DESCUENTOINCAPACIDAD", "DIASHORASEXTRA", "TIPOHORASEXTRA", "HORASEXTRA", "IMPORTEPAGADOHORASEXTRA", "ERRORMESSAGE", "CLAVENOMINA", "COMPROBANTEID", "COMPROBANTEBOOKID", "REGISTROPATRONAL", "NUMSEGURIDADSOCIAL"}

                                    Dim ColumnFilterValidation As Boolean = True

                                    If Not Columns.Contains(Col.ColumnName.ToUpper()) Then

                                        If CBool(IsDBNull(row(Col))) OrElse String.IsNullOrWhiteSpace(CStr(row(Col)).ToString()) Then
                                            ' The message goes to HeaderRow's ErrorMessage. The
                                            ' source row's messages from validateFields are
                                            ' appended to it when the loop reaches the
                                            ' ErrorMessage column.
                                            HeaderRow.Item("ErrorMessage") = String.Format("{0} (El valor de la columna {1} del RFC " & row("RFC") & " esta vacio , verificar informacion.)", HeaderRow.Item("ErrorMessage"), Col)
                                            ColumnFilterValidation = False
                                        End If

                                    End If

                                    ' Only columns that exist in the book's header table are
                                    ' copied. The others fall to the name mapping below.
                                    If HeaderRow.Table.Columns.Contains(Col.ColumnName) AndAlso Not CBool(IsDBNull(row(Col.ColumnName))) Then

                                        If ColumnFilterValidation Then
                                            ' validateFields rewrites the source row before its
                                            ' value is read at 549, so padded codes and
                                            ' "Dobles"/"Triples" are what get stored. Swapping the
                                            ' order would store raw values.
                                            validateFields(row, Col.ColumnName)
                                        End If

                                        ' A whitespace-only value leaves the header cell unset.
                                        If Not String.IsNullOrWhiteSpace(row(Col.ColumnName).Trim()) Then
                                            Dim Value As String = String.Empty
                                            If GetType(String).Equals(HeaderRow.Table.Columns(Col.ColumnName).DataType) Then
                                                ' Text passes through CLS_RegEx.CleanDiacritics with
                                                ' a class of letters, digits, space and , . / - & ^
                                                ' _ @ |. Other column types receive the raw text and
                                                ' convert it on assignment, and a value that cannot
                                                ' convert throws.
                                                Value = CLS_RegEx.CleanDiacritics(CStr(row(Col.ColumnName)), "[&^_@|a-zA-Z0-9 ,./-]")
                                            Else
                                                Value = CStr(row(Col.ColumnName))
                                            End If
                                            If GetType(Date).Equals(HeaderRow.Table.Columns(Col.ColumnName).DataType) Then
                                                ' Dates are parsed by CLS_DateTime.ParseExact
                                                ' instead of the column's own conversion.
                                                HeaderRow.Item(Col.ColumnName) = CLS_DateTime.ParseExact(Value)
                                            ElseIf Col.ColumnName.ToUpper() = "ERRORMESSAGE" AndAlso Not CBool(IsDBNull(HeaderRow.Item("ErrorMessage"))) Then
                                                ' ErrorMessage is visited after all sheet columns,
                                                ' so the validateFields messages follow the
                                                ' empty-cell messages already collected for this
                                                ' row.
                                                HeaderRow.Item(Col.ColumnName) = String.Format("{0} {1}", HeaderRow.Item("ErrorMessage"), CStr(Value).Trim())
                                            Else
                                                HeaderRow.Item(Col.ColumnName) = CStr(Value).Trim()
                                            End If
                                        End If
                                    ElseIf Not CBool(IsDBNull(row(Col.ColumnName))) Then
                                        ' Only these two sheet names are mapped to book columns.
                                        ' Any other unknown column is ignored silently.
                                        Select Case Col.ColumnName.ToUpper

                                            Case "FORMADEPAGO"
                                                HeaderRow("FormaPago") = row(Col.ColumnName)

                                            Case "METODODEPAGO"
                                                HeaderRow("MetodoPago") = row(Col.ColumnName)
                                        End Select
                                    End If

                                Next

                                ' Every stored row is marked Version 2 and tied to this file's log
                                ' entry.
                                HeaderRow("Version") = "2"
                                HeaderRow("IdBitacora") = BitacoraId
                                BookDataSet.HeaderTable.Rows.Add(HeaderRow)
                            End If
                        Next

                        ' The dataset is returned even when no row passed ValidateRow.
                        Return BookDataSet

                    End If
                End If
                Return Nothing
            Catch ex As Exception

                Dim StringBuilder As New StringBuilder
                ' count identifies the row: a failure on the third non-blank row reports row 4.
                StringBuilder.AppendLine(String.Format("Favor de verificar la informacion de la columna {0} del registro numero {1}{2}", ColumnName, count, vbCrLf))
                StringBuilder.AppendLine(String.Format("El mensaje de error fue el siguiente: {0}", ex.Message & vbCrLf & ex.StackTrace))
                Throw New Exception(StringBuilder.ToString())
            End Try
        End Function

        ''' <summary>
        ''' Builds ClaveNomina as RFC + NumEmpleado + the start and end of the pay period as
        ''' yyyyMMdd. RFC "R" and NumEmpleado "15" give "R15" followed by two eight-digit stamps.
        ''' </summary>
        Private Sub CreateClaveNomina(ByVal Row As DataRow)
            Try
                ' The key is computed only while the cell is still empty.
                If CBool(IsDBNull(Row("ClaveNomina"))) Then
                    Dim FechaFinalPago As DateTime
                    Dim FechaInicialPago As DateTime
                    Try
                        ' Both dates must parse. Any failure is replaced by a message listing the
                        ' accepted formats, which is then wrapped again at 613.
                        FechaFinalPago = CLS_DateTime.ParseExact(CStr(Row("FechaFinalPago")))
                        FechaInicialPago = CLS_DateTime.ParseExact(CStr(Row("FechaInicialPago")))
                    Catch ex As Exception
                        Dim formats = CLS_DateTime.GetCurrentDateFormats()
                        Throw New Exception("Favor de verificar los campos FechaFinalPago y FechaInicialPago el formato esperado es el siguiente : " & formats & " ")
                    End Try
                    Dim ClaveNomina As String = Row("RFC") + Row("NumEmpleado") + FechaInicialPago.ToString("yyyyMMdd") + FechaFinalPago.ToString("yyyyMMdd")
                    Row("ClaveNomina") = ClaveNomina.Trim()
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al tratar de crear ClaveNomina : {0} ", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Normalizes one column of the source row in place and checks it against its catalogue.
        ''' The Contains test keeps the same message from being appended twice.
        ''' </summary>
        Sub validateFields(ByRef Row As DataRow, ByVal ColumnName As String)

            Dim ValidColumnName As String = ColumnName.Trim().ToUpper()

            Select Case ValidColumnName

                Case "TIPOHORASEXTRA"
                    ' Only DOBLES and TRIPLES, after upper-casing and trimming, are rewritten.
                    ' Other values stay as given.
                    Dim value = Row(ColumnName).toUpper().Trim()
                    If value = "DOBLES" Then
                        Row("TIPOHORASEXTRA") = "Dobles"
                    ElseIf value = "TRIPLES" Then
                        Row("TIPOHORASEXTRA") = "Triples"
                    End If

                Case "TIPOREGIMEN"
                    ' CInt throws on non-numeric text, which aborts the whole import through
                    ' LoadExcelFile's Catch. A valid code is padded, so "2" is stored as "002".
                    If CLS_TipoRegimen.VerifyCode(CInt(Row("TipoRegimen"))) Then
                        Row("TipoRegimen") = validateFields(Row("TipoRegimen"))
                    Else
                        Dim ErrorMessage = String.Concat("Verificar el campo TipoRegimen del RFC ", Row("RFC"), " el valor ", Row("TipoRegimen"), " no existe en el catalogo de TipoRegimen. ")
                        If CBool(IsDBNull(Row("ErrorMessage"))) Then
                            Row("ErrorMessage") = ErrorMessage
                        ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                            Row("ErrorMessage") += ErrorMessage
                        End If
                    End If
                Case "BANCO"
                    If Not String.IsNullOrWhiteSpace(CStr(Row("Banco"))) Then
                        ' The bank code is padded before it is verified, so "2" is checked as
                        ' "002".
                        Row("Banco") = validateFields(Row("Banco"))
                        If Not CLS_Bancos.VerifyCode(CStr(Row("Banco"))) Then
                            Dim ErrorMessage = String.Concat("Verificar el campo Banco del RFC ", Row("RFC"), " el valor ", Row("Banco"), " no existe en el catalogo de bancos. ")
                            If CBool(IsDBNull(Row("ErrorMessage"))) Then
                                Row("ErrorMessage") = ErrorMessage
                            ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If
                Case "RIESGOPUESTO"
                    ' This follows the same pattern as TipoRegimen: non-numeric text aborts the
                    ' import, and a valid code is stored padded.
                    If CLS_RiesgoPuesto.VerifyCode(CInt(Row("RiesgoPuesto"))) Then
                        Row("RiesgoPuesto") = validateFields(Row("RiesgoPuesto"))
                    Else
                        Dim ErrorMessage = String.Concat("Verificar el campo RiesgoPuesto del RFC ", Row("RFC"), " el valor ", Row("RiesgoPuesto"), " no existe en el catalogo de RiesgoPuesto. ")
                        If CBool(IsDBNull(Row("ErrorMessage"))) Then
                            Row("ErrorMessage") = ErrorMessage
                        ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                            Row("ErrorMessage") += ErrorMessage
                        End If
                    End If

                Case "TIPOPERCEPCION_DEDUCCION"

                    If Not Row("TIPOMOVIMIENTO").ToString() = "I" Then
                        If Not Row("TIPOMOVIMIENTO").ToString() = "H" Then
                            Row("TipoPercepcion_Deduccion") = validateFields(Row("TipoPercepcion_Deduccion"))
                            If Not CLS_TipoPercepcion_Deduccion.VerifyCode(CStr(Row("TipoPercepcion_Deduccion"))) Then
                                Dim ErrorMessage = String.Concat("Verificar el campo TipoPercepcion_Deduccion del RFC ", Row("RFC"), " el valor ", Row("TipoPercepcion_Deduccion"), " no existe en el catalogo de TipoPercepcion_Deduccion. ")
                                If CBool(IsDBNull(Row("ErrorMessage"))) Then
                                    Row("ErrorMessage") = ErrorMessage
                                ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                    Row("ErrorMessage") += ErrorMessage
                                End If
                            End If
                        End If
                    End If

                Case "CLABE"

                    ' An empty CLABE passes. Otherwise its length must be 18 after trimming and
                    ' removing carriage returns.
                    If Not CBool(IsDBNull(Row("CLABE"))) AndAlso Not String.IsNullOrWhiteSpace(CStr(Row("CLABE"))) AndAlso CStr(Row("CLABE")).Trim().Replace(vbCr, "").Length <> 18 Then

                        Dim ErrorMessage = String.Concat("Verificar el campo CLABE del RFC ", Row("RFC"), " el valor ", Row("CLABE"), " no es valido. ")

                        If CBool(IsDBNull(Row("ErrorMessage"))) Then
                            Row("ErrorMessage") = ErrorMessage
                        ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                            Row("ErrorMessage") += ErrorMessage
                        End If
                    End If


                Case "CLAVE"
                    ' Clave is only padded and has no catalogue check.
                    Row("Clave") = validateFields(Row("Clave"))

                Case "CURP"

                    If Not CBool(IsDBNull(Row("CURP"))) AndAlso Not String.IsNullOrWhiteSpace(CStr(Row("CURP"))) Then
                        Dim value = CStr(Row("CURP"))
                        ' The length is measured after trimming, so surrounding spaces do not
                        ' count.
                        If Not value.Trim().Length = 18 Then
                            Dim ErrorMessage = String.Concat("Verificar el campo CURP del RFC ", Row("RFC"), " el valor ", Row("CURP"), " no es valido o verificar la longitud, debe ser de 18 caracteres. ")
                            If CBool(IsDBNull(Row("ErrorMessage"))) Then
                                Row("ErrorMessage") = ErrorMessage
                            ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If

                Case "RFC"

                    If Not CBool(IsDBNull(Row("RFC"))) AndAlso Not String.IsNullOrWhiteSpace(CStr(Row("RFC"))) Then
                        Dim value = CStr(Row("RFC"))
                        ' The length is measured without trimming, so surrounding spaces count
                        ' toward the 13.
                        If Not value.Length = 13 Then
                            Dim ErrorMessage = String.Concat("Verificar el campo RFC del RFC ", Row("RFC"), " el valor ", Row("RFC"), " no es valido o verificar la longitud, debe ser de 13 caracteres. ")
                            If CBool(IsDBNull(Row("ErrorMessage"))) Then
                                Row("ErrorMessage") = ErrorMessage
                            ElseIf Not CStr(Row("ErrorMessage")).Contains(ErrorMessage) Then
                                Row("ErrorMessage") += ErrorMessage
                            End If
                        End If
                    End If

            End Select

        End Sub

        ''' <summary>
        ''' Left-pads with zeros to at least three characters: "7" becomes "007", "12" becomes
        ''' "012", "1234" is unchanged and an empty value becomes "000".
        ''' </summary>
        Private Function validateFields(ByVal RowValue As Object) As String
            Dim value As String = String.Empty
            value = RowValue.ToString().Trim()
            Do While value.Length < 3
                value = String.Format("0{0}", value)
            Loop
            Return value
        End Function

        ''' <summary>
        ''' A row counts as data when any cell has non-whitespace text. The added columns are still
        ''' empty at this point, so they never make a blank row count.
        ''' </summary>
        Private Function ValidateRow(ByVal row As DataRow) As Boolean
            For Each col As DataColumn In row.Table.Columns
                If CBool(Not IsDBNull(row(col))) AndAlso Not String.IsNullOrWhiteSpace(CStr(row(col))) Then
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Removes spaces and the diaeresis so headers match book columns: "Antigüedad" becomes
        ''' "Antiguedad". Renaming to a name already in the table throws.
        ''' </summary>
        Private Sub SetAndVerifyColumnNameAtFileInput(ByRef dt As DataTable)
            For Each Col As DataColumn In dt.Columns
                Col.ColumnName = Col.ColumnName.Replace("Ü", "U")
                Col.ColumnName = Col.ColumnName.Replace("ü", "u")
                Col.ColumnName = Col.ColumnName.Replace(" ", "")
            Next
        End Sub

    End Class

End Namespace
