' Turns the first sheet of an Excel workbook into a CLS_BookDataset of receipt header rows and
' saves that dataset later. ImportDocument reads the sheet and adds four working columns, then
' hands off to LoadExcelFile. LoadExcelFile cleans the column names, logs the whole table through
' CLS_BitacoraBAL, and builds one header row per non-blank spreadsheet row. While it does so,
' CreateClaveNomina and validateFields rewrite cells of the spreadsheet row in place, and their
' results are copied into the header row afterwards. SaveDocument only calls Update, so it needs
' the dataset that ImportDocument returned by reference.
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.CatalogosNomina
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports System.Text

Namespace Interfaces

    Public Class CLS_InterfaceExcel_1
        'Interface de Recibos en Excel
        Public Sub ImportDocument(ByVal ExcelPath As String, ByRef BookDataSet As CLS_BookDataset)
            Try

                ' Cells are requested as text. Later code calls Trim, ToUpper and string checks on
                ' cell values through late binding, which depends on every cell being a string or
                ' DBNull.
                Dim Result As DataSet = CLS_Excel.GetExcelData(ExcelPath, AsText:=True)
                Dim dt As DataTable = Result.Tables(0)
                Dim NewColumn As System.Data.DataColumn
                'Agrega Columnas para reporte
                NewColumn = New DataColumn("ClaveNomina")
                dt.Columns.Add(NewColumn)
                ' These columns are added after all the spreadsheet's own columns, so the
                ' per-column loop in LoadExcelFile reaches ErrorMessage last. By then
                ' validateFields has already written its messages for the earlier columns into
                ' this cell.
                NewColumn = New DataColumn("ErrorMessage")
                dt.Columns.Add(NewColumn)
                'agregar id de Recibos nuevos 
                NewColumn = New DataColumn("ComprobanteId")
                dt.Columns.Add(NewColumn)
                'agregar BookId de recibo ya generados en esta sesion
                NewColumn = New DataColumn("ComprobanteBookId")
                dt.Columns.Add(NewColumn)
                ' The caller's reference is replaced. It becomes Nothing when the sheet has no
                ' rows or when the log save returns an id of zero or less.
                BookDataSet = LoadExcelFile(dt, ExcelPath)

            Catch ex As Exception
                ' Only the message is kept. The original exception type and stack trace are not
                ' carried into the new exception.
                Throw New Exception(ex.Message)
            End Try
        End Sub

        Public Sub SaveDocument(ByRef BookDataSet As CLS_BookDataset)
            Try

                ' Any failure is rethrown with the original stack trace folded into the message
                ' text.
                BookDataSet.Update()

            Catch ex As Exception
                Throw New Exception(ex.Message + vbNewLine + ex.StackTrace)
            End Try
        End Sub

        Private Function LoadExcelFile(ByRef dt As DataTable, ByVal FileName As String) As CLS_BookDataset
            ' ColumnName and CountRow are kept outside the Try so the Catch can report which
            ' column and which row were being processed when the failure happened.
            Dim ColumnName As String = String.Empty
            ' CountRow starts at 1 and is raised before each accepted row, so the first data row
            ' is reported as 2, like the sheet row under the header. Blank rows skipped by
            ' ValidateRow are not counted.
            Dim CountRow As Integer = 1
            Try

                ' A null or empty table produces Nothing rather than an empty dataset.
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    'Verifica el Nombre de las columnas, quita los espacios en blanco y la dieresis
                    SetAndVerifyColumnNameAtFileInput(dt)
                    'carga el archivo en la bitacora de carga 
                    Dim _CLS_Bitacora As New CLS_BitacoraBAL()
                    Dim _CLS_Recibos As New CLS_ReciboBAL()
                    ' Column names are cleaned before this call, so the log receives the
                    ' normalized names. A positive id is needed to go on, and that id is stamped
                    ' on every header row.
                    Dim IdBitacora As Integer = _CLS_Bitacora.Save(dt, FileName)
                    If IdBitacora > 0 Then

                        'Crea documento Recibos para cada registro del Excel
                        Dim BookDataSet_ As New CLS_BookDataset("eRecibos", "1>2")

                        For Each Row As DataRow In dt.Rows
                            ' A row with no non-blank cell produces no header row and does not
                            ' raise CountRow.
                            If ValidateRow(Row) Then
                                ' The new row stays detached until the loop ends, so messages can
                                ' be added to it while each column is checked.
                                Dim newRow As DataRow = BookDataSet_.HeaderTable.NewRow
                                CountRow = CountRow + 1
                                'Agrega la ClaveNomina en base a la informacion de la fila
                                CreateClaveNomina(Row)
                                'Campos en comun de los excel manualmente
                                'Carga cada registro en el documento nuevo
                                For Each Column As DataColumn In dt.Columns
                                    ColumnName = Column.ColumnName
                                    ' These names are compared in upper case and are exempt from
                                    ' the required-value check. Every other column, apart from
                                    ' those whose name contains "Observaciones" (case-sensitive),
                                    ' must be non-blank.
                                    Dim ColumnNameValidate() As String = {"PUESTO", "MUNICIPIO", "NOEXTERIOR", "CONDICIONESDEPAGO", "SERIE", "SUCURSAL", "TIPODECAMBIO", "NOINTERIOR", "REFERENCIA", "LOCALIDAD", "EMAIL", "DEPARTAMENTO", "CLABE", "BANCO", "TIPOPERCEPCION_DEDUCCION", "CLAVE", "CONCEPTO", "IMPORTEGRAVADO", "IMPORTEEXENTO", "DIASINCAPACIDAD", "TIPOINCAPACIDAD", "DESCUENTOINCAPACIDAD", "DIASHORASEXTRA", "TIPOHORASEXTRA", "HORASEXTRA", "IMPORTEPAGADOHORASEXTRA", "ERRORMESSAGE", "CLAVENOMINA", "COMPROBANTEID", "COMPROBANTEBOOKID", "REGISTROPATRONAL", "NUMSEGURIDADSOCIAL"}
                                    Dim IsValid As Boolean = True

                                    If Not ColumnNameValidate.Contains(Column.ColumnName.ToUpper()) Then
                                        If Not Column.ColumnName.Contains("Observaciones") Then
                                            If IsDBNull(Row(Column)) OrElse String.IsNullOrWhiteSpace(CStr(Row(Column)).ToString()) Then
                                                'Cuando regresar IsValid = False el proceso continua ejecutando esa fila 
                                                newRow("ErrorMessage") = String.Format("{0} (El valor de la columna {1} del RFC " & Row("RFC") & " esta vacio , verificar informacion.)", newRow("ErrorMessage"), Column)
                                                IsValid = False
                                            End If
                                        End If
                                    End If

                                    ' Direct copying happens only for columns that also exist in
                                    ' the header table and are not DBNull.
                                    If newRow.Table.Columns.Contains(Column.ColumnName) AndAlso Not IsDBNull(Row(Column.ColumnName)) Then
                                        'Pone los campos en comun
                                        If IsValid Then
                                            ' validateFields changes the spreadsheet cell before
                                            ' it is read below, so padded codes are what get
                                            ' copied. Its error text goes into the spreadsheet
                                            ' row's ErrorMessage, which is copied when the loop
                                            ' reaches that column.
                                            validateFields(Row, Column.ColumnName)
                                        End If

                                        ' Blank or whitespace-only cells leave the header column
                                        ' at its default value.
                                        If Not String.IsNullOrWhiteSpace(Row(Column.ColumnName).Trim()) Then
                                            Dim strValue As String = String.Empty
                                            'Asigna el valor
                                            If GetType(String).Equals(newRow.Table.Columns(Column.ColumnName).DataType) Then
                                                ' Only header columns of type String have the cell
                                                ' passed through CLS_RegEx.CleanDiacritics with this
                                                ' pattern. Other types take the raw cell text.
                                                strValue = CLS_RegEx.CleanDiacritics(Row(Column.ColumnName), "[&^_@|a-zA-Z0-9 ,./-]")
                                            Else
                                                strValue = Row(Column.ColumnName)
                                            End If

                                            'Campos tipo Fecha cambia el Formato al esperado
                                            If GetType(DateTime).Equals(newRow.Table.Columns(Column.ColumnName).DataType) Then
                                                ' Date columns are parsed with
                                                ' CLS_DateTime.ParseExact. A parse failure goes to
                                                ' the Catch, which names this column.
                                                newRow(Column.ColumnName) = CLS_DateTime.ParseExact(strValue)
                                            ElseIf Column.ColumnName = "ErrorMessage" AndAlso Not IsDBNull(newRow("ErrorMessage")) Then
                                                ' If the empty-value check has already written text
                                                ' here, the spreadsheet row's messages are appended
                                                ' after a space instead of replacing it.
                                                newRow("ErrorMessage") = String.Format("{0} {1}", newRow("ErrorMessage"), strValue.Trim)
                                            Else
                                                newRow(Column.ColumnName) = strValue.Trim
                                            End If
                                        End If
                                    Else
                                        'Si no esta agregada la columna al xml comprueba si hay datos de campos no considerados   
                                        If Not IsDBNull(Row(Column.ColumnName)) Then
                                            ' These two spreadsheet names map onto the differently
                                            ' named header columns FormaPago and MetodoPago. Any
                                            ' other column missing from the header table is
                                            ' ignored.
                                            Select Case (Column.ColumnName.ToUpper())
                                                Case "FORMADEPAGO"
                                                    newRow("FormaPago") = Row(Column.ColumnName)
                                                Case "METODODEPAGO"
                                                    newRow("MetodoPago") = Row(Column.ColumnName)
                                            End Select
                                        End If
                                    End If

                                Next
                                ' Every header row gets the same Version value and the log id,
                                ' which links it back to the uploaded file.
                                newRow("Version") = "2" 'asigna el valor de la version del xml a timbrar 
                                newRow("IdBitacora") = IdBitacora
                                BookDataSet_.HeaderTable.Rows.Add(newRow)
                            End If
                        Next
                        Return BookDataSet_
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If


            Catch ex As Exception
                Dim ErrorMessage As New StringBuilder()
                ' The row number here is CountRow. For example, a failure on the third accepted
                ' row is reported as row 4.
                ErrorMessage.AppendLine(String.Format("Favor de verificar la informacion de la columna {0} del registro numero {1}{2}", ColumnName, CountRow, vbNewLine))
                ErrorMessage.AppendLine(String.Format("El mensaje de error fue el siguiente: {0}", ex.Message + vbNewLine + ex.StackTrace))
                Throw New Exception(ErrorMessage.ToString())
            End Try
        End Function

        'Solo se crear si no Existe 
        Private Sub CreateClaveNomina(ByVal Row As DataRow)
            Try
                ' A ClaveNomina that is already filled is kept unchanged.
                If IsDBNull(Row("ClaveNomina")) Then
                    Dim ClaveNomina As String
                    Dim currentDate As Date
                    Dim DateFechaInicialPago As Date
                    Try
                        ' Both date parses share one Try. A failure in either one becomes a
                        ' message listing the formats CLS_DateTime accepts.
                        currentDate = CLS_DateTime.ParseExact(Row("FechaFinalPago"))
                        DateFechaInicialPago = CLS_DateTime.ParseExact(Row("FechaInicialPago"))
                    Catch ex As Exception
                        Dim formatos As String = CLS_DateTime.GetCurrentDateFormats()
                        Throw New Exception("Favor de verificar los campos FechaFinalPago y FechaInicialPago el formato esperado es el siguiente : " + formatos + " ")
                    End Try

                    ' The key is RFC, then NumEmpleado, then the start date and end date as
                    ' yyyyMMdd. For example, a 13-character RFC and employee "15" give 13 + 2 + 8
                    ' + 8 = 31 characters.
                    ClaveNomina = Row("RFC") + Row("NumEmpleado") + DateFechaInicialPago.ToString("yyyyMMdd") + currentDate.ToString("yyyyMMdd")
                    Row("ClaveNomina") = ClaveNomina.Trim
                End If
            Catch ex As Exception
                ' The message is wrapped here and then wrapped again by LoadExcelFile's Catch,
                ' which adds the column and row context.
                Throw New Exception(String.Format("Error al tratar de crear ClaveNomina : {0} ", ex.Message))
            End Try
        End Sub

        'Validacion de catalogos, cuando el valor que viene no esta en el catalogo debe regresar un mensaje diciendo 
        ' la columna y el valor que esta mandando el usuario o el que esta en el excel
        Public Sub validateFields(ByRef Row As DataRow, ByVal ColumnName As String)
            'tipohoras extras dobles , triples 
            'tiporegimen --
            'banco --
            'riesgo de puesto 
            'tipopercepcion 
            '             METODODEPAGO metodo de pago 01:"Efectivo", 02:"Cheque nominativo", 03:"Transferencia electrónica de fondos", 
            'FORMADEPAGO =forma de pago PUE : Pago en una sola exhibición, PIP: Pago inicial y parcialidades, PPD :Pago en parcialidades y diferido
            'clave calve banco validar clabe 
            'curp 
            'rfc

            Select Case (ColumnName.Trim.ToUpper())
                ' Only the upper-case forms DOBLES and TRIPLES are rewritten, to mixed case. Any
                ' other value stays as it is and adds no message.
                Case "TIPOHORASEXTRA"
                    ' toUpper is late-bound on the cell object, so it depends on the cell holding
                    ' a string.
                    Dim value As Object = Row(ColumnName).toUpper.Trim
                    If value = "DOBLES" Then
                        Row("TIPOHORASEXTRA") = "Dobles"
                    ElseIf value = "TRIPLES" Then
                        Row("TIPOHORASEXTRA") = "Triples"
                    End If
                Case "TIPOREGIMEN"
                    'VALIDAR EL CATALOGO DEL TIPO DE REGIMEN 
                    If CLS_Catalogos.CLS_TipoRegimen.VerifyCode(Row("TipoRegimen")) Then
                        Row("TipoRegimen") = validateFields(Row("TipoRegimen"))
                    Else
                        Dim Message As String = "Verificar el campo TipoRegimen del RFC " & Row("RFC") & " el valor " & Row("TipoRegimen") & " no existe en el catalogo de TipoRegimen. "
                        ' Each message is appended only if the same text is not already present,
                        ' so checking a column again does not repeat it.
                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = Message
                        ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                            Row("ErrorMessage") += Message
                        End If
                    End If
                Case "BANCO"
                    ' A blank Banco is neither padded nor checked.
                    If Not String.IsNullOrWhiteSpace(Row("Banco")) Then
                        Row("Banco") = validateFields(Row("Banco"))
                        If CLS_Catalogos.CLS_Bancos.VerifyCode(Row("Banco")) = False Then
                            Dim Message As String = "Verificar el campo Banco del RFC " & Row("RFC") & " el valor " & Row("Banco") & " no existe en el catalogo de bancos. "
                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = Message
                            ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                                Row("ErrorMessage") += Message
                            End If
                        End If
                    End If
                Case "RIESGOPUESTO"
                    ' RiesgoPuesto follows the same order as TipoRegimen: check the raw value
                    ' first, then pad it only when it is valid.
                    If CLS_Catalogos.CLS_RiesgoPuesto.VerifyCode(Row("RiesgoPuesto")) Then
                        Row("RiesgoPuesto") = validateFields(Row("RiesgoPuesto"))
                    Else
                        Dim Message As String = "Verificar el campo RiesgoPuesto del RFC " & Row("RFC") & " el valor " & Row("RiesgoPuesto") & " no existe en el catalogo de RiesgoPuesto. "
                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = Message
                        ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                            Row("ErrorMessage") += Message
                        End If
                    End If
                Case "TIPOPERCEPCION_DEDUCCION"
                    ' Rows whose TIPOMOVIMIENTO is exactly "I" or "H" skip both padding and the
                    ' catalog check for TipoPercepcion_Deduccion.
                    If Not Row("TIPOMOVIMIENTO").ToString() = "I" Then
                        If Not Row("TIPOMOVIMIENTO").ToString() = "H" Then
                            Row("TipoPercepcion_Deduccion") = validateFields(Row("TipoPercepcion_Deduccion"))
                            If CLS_Catalogos.CLS_TipoPercepcion_Deduccion.VerifyCode(Row("TipoPercepcion_Deduccion")) = False Then
                                Dim Message As String = "Verificar el campo TipoPercepcion_Deduccion del RFC " & Row("RFC") & " el valor " & Row("TipoPercepcion_Deduccion") & " no existe en el catalogo de TipoPercepcion_Deduccion. "
                                If IsDBNull(Row("ErrorMessage")) Then
                                    Row("ErrorMessage") = Message
                                ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                                    Row("ErrorMessage") += Message
                                End If
                            End If
                        End If
                    End If

                Case "CLABE"
                    ' Only length is checked. After trimming and removing carriage returns the
                    ' value must be 18 characters long, and blank values are skipped.
                    If Not IsDBNull(Row("CLABE")) AndAlso Not String.IsNullOrWhiteSpace(Row("CLABE")) AndAlso (CStr(Row("CLABE")).Trim.Replace(vbCr, "").Length <> 18) Then
                        Dim Message As String = "Verificar el campo CLABE del RFC " & Row("RFC") & " el valor " & Row("CLABE") & " no es valido. "
                        If IsDBNull(Row("ErrorMessage")) Then
                            Row("ErrorMessage") = Message
                        ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                            Row("ErrorMessage") += Message
                        End If
                    End If
                Case "CLAVE"
                    ' Clave is only padded to three characters. It is not checked against any
                    ' catalog.
                    Row("Clave") = validateFields(Row("Clave"))
                Case "CURP"
                    Dim CURP As String
                    If Not IsDBNull(Row("CURP")) AndAlso Not String.IsNullOrWhiteSpace(Row("CURP")) Then
                        'validar la longitud igual a 18
                        CURP = Row("CURP")
                        ' CURP length is measured after trimming, so surrounding spaces do not
                        ' cause a message.
                        If CURP.Trim.Length <> 18 Then
                            Dim Message As String = "Verificar el campo CURP del RFC " & Row("RFC") & " el valor " & Row("CURP") & " no es valido o verificar la longitud, debe ser de 18 caracteres. "
                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = Message
                            ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                                Row("ErrorMessage") += Message
                            End If
                        End If
                    End If
                Case "RFC"
                    Dim RFC As String
                    If Not IsDBNull(Row("RFC")) AndAlso Not String.IsNullOrWhiteSpace(Row("RFC")) Then
                        'validar la longitud igual a 13
                        RFC = Row("RFC")
                        ' RFC length is measured without trimming. A 13-character RFC with a
                        ' trailing space counts as 14 and gets a message.
                        If RFC.Length <> 13 Then
                            Dim Message As String = "Verificar el campo RFC del RFC " & Row("RFC") & " el valor " & Row("RFC") & " no es valido o verificar la longitud, debe ser de 13 caracteres. "
                            If IsDBNull(Row("ErrorMessage")) Then
                                Row("ErrorMessage") = Message
                            ElseIf Not CStr(Row("ErrorMessage")).Contains(Message) Then
                                Row("ErrorMessage") += Message
                            End If
                        End If
                    End If
            End Select


        End Sub

        'Completa con ceros a la izquierda hasta tener al menos 3 caracteres
        ' por ejemplo 1 se convierte en 001
        Private Function validateFields(ByVal RowValue As Object) As String
            ' This overload is chosen by its single argument, as opposed to the two-argument
            ' validateFields(Row, ColumnName) above.
            Dim value As String = String.Empty
            value = RowValue.ToString().Trim
            ' Zeros are added on the left until the length is at least 3. So "12" becomes "012",
            ' "1234" stays as it is, and an empty value becomes "000".
            While value.Length < 3
                value = String.Format("0{0}", value)
            End While
            Return value
        End Function

        'Validar que la fila tenga al menos una columna con valor
        Private Function ValidateRow(ByVal row As DataRow) As Boolean
            ' Returns True as soon as any cell, including the added working columns, holds a
            ' non-whitespace value.
            For Each Column As DataColumn In row.Table.Columns
                If Not IsDBNull(row(Column)) AndAlso Not String.IsNullOrWhiteSpace(row(Column)) Then
                    Return True
                End If
            Next
            Return False
        End Function

        'Quita la dieresis y los espacios en blanco de los nombres de las columnas
        Private Sub SetAndVerifyColumnNameAtFileInput(ByRef dt As DataTable)
            ' Renaming here makes headers such as "Fecha Final Pago" match names like
            ' FechaFinalPago that the rest of the class looks up. If two headers end up with the
            ' same name, DataTable rejects the rename with an exception.
            For Each Column As DataColumn In dt.Columns
                Column.ColumnName = Column.ColumnName.Replace("Ü", "U")
                Column.ColumnName = Column.ColumnName.Replace("ü", "u")
                Column.ColumnName = Column.ColumnName.Replace(" ", "")
            Next
        End Sub


    End Class
End Namespace
