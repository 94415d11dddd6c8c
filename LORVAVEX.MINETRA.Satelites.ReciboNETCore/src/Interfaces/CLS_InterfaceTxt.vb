' Reads a pipe-delimited payroll text file line by line and turns it into rows of the dataset's
' HeaderTable, one row per detail record. FE, FD, FO and GT records store their fields in a
' Hashtable that acts as the current employee's header. Each DP, DD, DI or DH record then builds a
' new row, copies that header into it through FillRow, and adds its own columns and a movement
' letter; FR clears the Hashtable for the next employee. Missing or off-catalog values are
' appended to ErroMessage and parsing continues, while short records, non-numeric catalog codes or
' duplicate keys throw and end the import. After the loop the rows and the log entry's error flag
' are stored through CLS_BitacoraBAL; Save is a separate later call that persists the dataset
' itself.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports System.Text
Imports System.IO
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.CatalogosNomina

Namespace Interfaces
    Public Class CLS_InterfaceTxt

#Region " Properties "

        ''' <summary>
        ''' Collects every validation message as text, each ending in a line break. Nothing in this
        ''' class clears it, so messages from an earlier ImportDocument call on the same instance
        ''' remain and also count toward the HasError flag set at the end of the next import.
        ''' </summary>
        Public Property ErroMessage As String = String.Empty

#End Region

#Region " Fields "

        ''' <summary>
        ''' Issuer RFC taken from the latest FE record. It is embedded in error messages and in the
        ''' payroll key built from GT, and FR does not reset it, so a record before any FE reports
        ''' an empty RFC.
        ''' </summary>
        Private RFC As String = String.Empty
        ''' <summary>
        ''' Set from the text after the last backslash of the imported path.
        ''' </summary>
        Private NameFile As String = String.Empty
        ''' <summary>
        ''' Cleared on each FR record; the payroll key copied into rows comes from the Hashtable
        ''' entry built in the GT case, not from this field.
        ''' </summary>
        Private ClaveNomina As String = String.Empty

#End Region

        '   Importación del Archivo de Texto a la tabla  Temporal.
        ''' <summary>
        ''' Importación del Archivo de Texto a la tabla  Temporal.
        ''' </summary>
        ''' <param name="txtPath">Ruta del Archivo de Texto</param>
        ''' <param name="BookDataSet">CLS_BookDataset</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function ImportDocument(ByVal txtPath As String, ByRef BookDataSet As CLS_BookDataset) As String
            ' Counts the FE records seen so far, so the first employee block is group 1; it is
            ' only used in messages. Results reach the caller through the ByRef BookDataSet and
            ' ErroMessage, since the function returns Nothing on every path.
            Dim groupCount As Integer = 0
            Dim LineCounter As Integer
            Dim Record As String = String.Empty
            Dim fileReader As StreamReader = Nothing
            LineCounter = 0

            Try

                ' The reader is declared outside the Try so the Finally block can dispose it on
                ' every exit, including an exception and the early Return when FE has no RFC.
                fileReader = New StreamReader(txtPath, System.Text.Encoding.Default)

                ' Replaces whatever dataset the caller passed, so the caller's variable points at
                ' this new one even when the import fails partway.
                BookDataSet = New CLS_BookDataset("eRecibos", "1>2")
                NameFile = txtPath.Split("\"c).Last
                ' This first row is never added; each detail record replaces Row with a fresh
                ' NewRow before filling it.
                Dim Row As DataRow = BookDataSet.HeaderTable.NewRow
                ' Holds the header values for the current employee block. Hashtable.Add throws on
                ' an existing key, so a repeated FE, FO or GT record before an FR raises
                ' ArgumentException and aborts the import through the Catch below. The same
                ' happens with a repeated FD whose concept is filled both times.
                Dim HashTable As New Hashtable()


                Dim objBitacoraBAL As New CLS_BitacoraBAL
                ' The log id is fetched once, before reading. It is stamped on every row as
                ' IdBitacora and used after the loop to load the same log entry and set its error
                ' flag.
                Dim idBitacora As Integer = objBitacoraBAL.GetNextIdBitacora
                ' Peek returns -1 at the end of the stream, so the loop runs until the file is
                ' exhausted.
                While fileReader.Peek >= 0

                    Dim line As String = String.Empty
                    Dim spl As String() = {Nothing}

                    line = fileReader.ReadLine()

                    ' The line is cleaned before splitting; the character pattern passed in
                    ' includes the pipe, which the Split below relies on.
                    line = CLS_RegEx.CleanDiacritics(line, "[&^_@|a-zA-Z0-9 ,./-]")

                    LineCounter += 1

                    ' Split yields one element per field, with the record tag at index 0, so an FE
                    ' line with 24 pipes gives 25 elements, indexes 0 to 24.
                    spl = line.Split("|"c)

                    If spl IsNot Nothing AndAlso spl.Length > 0 Then
                        ' The tag is compared exactly, with no trimming or case folding. A line
                        ' starting with "fe" or " FE" matches no case and is skipped silently, as
                        ' is any unknown tag.
                        Select Case spl(0)
                            Case "FE"
                                'Grupo encabezado (FE). Es un grupo único por documento.
                                'contador incial del grupo

                                groupCount += 1

                                'Tipo de registro
                                Record = spl(0)

                                ' For these tags Validatelength either returns True or throws, so
                                ' reaching the body means indexes 0 to 24 exist.
                                If Validatelength(spl, groupCount, LineCounter) Then

                                    '       RFC del emisor
                                    RFC = spl(9).Trim()
                                    ' An FE without an RFC stops the import at once: nothing is
                                    ' saved, no log entry is updated, and the caller learns of it
                                    ' only through ErroMessage.
                                    If String.IsNullOrWhiteSpace(RFC) Then
                                        ErroMessage &= "El bloque FE no contiene RFC." & vbCrLf
                                        Return Nothing
                                    End If

                                    '        Serie
                                    If IsValid(spl(1)) Then
                                        HashTable.Add("Serie", spl(1).Trim())
                                    End If

                                    '        Sucursal
                                    If IsValid(spl(2)) Then
                                        HashTable.Add("Sucursal", spl(2).Trim())
                                    End If

                                    '        Moneda
                                    If IsValid(spl(3)) Then
                                        HashTable.Add("Moneda", spl(3).Trim())
                                    Else
                                        ' A missing mandatory field adds a message and leaves its
                                        ' key out of the Hashtable. Parsing continues, the rows
                                        ' are still saved, and the log entry is flagged with
                                        ' HasError.
                                        ErroMessage = String.Format("{0} (El campo Moneda del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    '     Tipo de cambio
                                    HashTable.Add("TipodeCambio", IIf(String.IsNullOrWhiteSpace(spl(4)), 1, spl(4).Trim()))

                                    '    No.Control
                                    If IsValid(spl(5)) Then
                                        HashTable.Add("NoControl", spl(5).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo No control del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    '        Método de pago
                                    If IsValid(spl(6)) Then
                                        HashTable.Add("MetodoPago", spl(6).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Metodo de pago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    '        Condiciones de pago
                                    If IsValid(spl(7)) Then
                                        HashTable.Add("CondicionesDePago", spl(7).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Condiciones de pago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    '       Forma de pago
                                    If IsValid(spl(8)) Then
                                        HashTable.Add("FormaPago", spl(8).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Forma de Pago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    ''    RFC
                                    HashTable.Add("RFC", ValidateField(spl(9).Trim(), "RFC"))

                                    ''Razón social
                                    If IsValid(spl(10)) Then
                                        HashTable.Add("RazonSocial", spl(10).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Razon Social del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                    ''   Calle
                                    If IsValid(spl(11)) Then
                                        HashTable.Add("Calle", spl(11).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Calle del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                    ''  No.Exterior
                                    If IsValid(spl(12)) Then
                                        HashTable.Add("NoExterior", spl(12).Trim())
                                    End If

                                    '   No. Interior
                                    HashTable.Add("NoInterior", IIf(String.IsNullOrWhiteSpace(spl(13)), DBNull.Value, spl(13).Trim()))

                                    ''  Referencia
                                    HashTable.Add("Referencia", IIf(String.IsNullOrWhiteSpace(spl(14)), String.Empty, spl(14).Trim()))

                                    ''  Colonia
                                    If IsValid(spl(15)) Then
                                        HashTable.Add("Colonia", spl(15).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Colonia del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                    '    Localidad
                                    HashTable.Add("Localidad", IIf(String.IsNullOrWhiteSpace(spl(16)), String.Empty, spl(16).Trim()))

                                    '''' Municipio
                                    If IsValid(spl(17)) Then
                                        HashTable.Add("Municipio", spl(17).Trim())
                                    End If

                                    ''Estado
                                    If IsValid(spl(18)) Then
                                        HashTable.Add("Estado", spl(18).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Estado del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    ''País
                                    If IsValid(spl(19)) Then
                                        HashTable.Add("Pais", spl(19).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Pais del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    '    Código postal
                                    If IsValid(spl(20)) Then
                                        HashTable.Add("CodigoPostal", spl(20).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Codigo postal del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    '    e-mail
                                    HashTable.Add("Email", IIf(String.IsNullOrWhiteSpace(spl(21)), String.Empty, spl(21).Trim()))

                                    ''Subtotal
                                    If IsValid(spl(22)) Then
                                        ' Val reads the leading numeric part, with a period as the
                                        ' decimal point. "1500.50" gives 1500.5, but "1,500.50"
                                        ' stops at the comma and gives 1, and non-numeric text
                                        ' gives 0.
                                        HashTable.Add("Subtotal", Val(spl(22)))
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Subtotal del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If


                                    ''Importe liva
                                    If IsValid(spl(23)) Then
                                        ' Stored as trimmed text, unlike Subtotal and Total.
                                        ' FillRow applies Val to all three when copying, so each
                                        ' ends up numeric in the row.
                                        HashTable.Add("IVAImporte", spl(23).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo IvaImporte del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If


                                    ''Total
                                    If IsValid(spl(24)) Then
                                        HashTable.Add("Total", Val(spl(24)))
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Total del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                End If
                            ' Needs at least two elements; the concept is carried into every later
                            ' detail row of the block.
                            Case "FD"
                                '    'Grupo de detales de la factura (FD). Es un grupo único por documento.
                                '    'Tipo de registro
                                Record = spl(0)

                                If Validatelength(spl, groupCount, LineCounter) Then

                                    ''Concepto del Pago
                                    If IsValid(spl(1)) Then
                                        HashTable.Add("ConceptoPago", spl(1).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo ConceptoPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If
                                End If

                            ' Ten optional observation fields. Blanks become empty strings, so
                            ' every key exists after one FO and FillRow copies them all. Needs 11
                            ' elements.
                            Case "FO"

                                '''Grupo de observaciones a nivel documento (FO). 1 registro opcional.
                                'tipo de registro
                                Record = spl(0)

                                If Validatelength(spl, groupCount, LineCounter) Then
                                    HashTable.Add("EncObservaciones1", IIf(String.IsNullOrWhiteSpace(spl(1)), String.Empty, spl(1).Trim()))

                                    HashTable.Add("EncObservaciones2", IIf(String.IsNullOrWhiteSpace(spl(2)), String.Empty, spl(2).Trim()))

                                    HashTable.Add("EncObservaciones3", IIf(String.IsNullOrWhiteSpace(spl(3)), String.Empty, spl(3).Trim()))

                                    HashTable.Add("EncObservaciones4", IIf(String.IsNullOrWhiteSpace(spl(4)), String.Empty, spl(4).Trim()))

                                    HashTable.Add("EncObservaciones5", IIf(String.IsNullOrWhiteSpace(spl(5)), String.Empty, spl(5).Trim()))

                                    HashTable.Add("EncObservaciones6", IIf(String.IsNullOrWhiteSpace(spl(6)), String.Empty, spl(6).Trim()))

                                    HashTable.Add("EncObservaciones7", IIf(String.IsNullOrWhiteSpace(spl(7)), String.Empty, spl(7).Trim()))

                                    HashTable.Add("EncObservaciones8", IIf(String.IsNullOrWhiteSpace(spl(8)), String.Empty, spl(8).Trim()))

                                    HashTable.Add("EncObservaciones9", IIf(String.IsNullOrWhiteSpace(spl(9)), String.Empty, spl(9).Trim()))

                                    HashTable.Add("EncObservaciones10", IIf(String.IsNullOrWhiteSpace(spl(10)), String.Empty, spl(10).Trim()))

                                End If

                            ' Employee data for the block. Needs 22 elements, indexes 0 to 21, all
                            ' of which are read below.
                            Case "GT"
                                '''' Grupo de información en particular para proyectos (Grupo GT). 1 registro opcional. 


                                Record = spl(0)
                                'Validar longitud
                                If Validatelength(spl, groupCount, LineCounter) Then

                                    ''Número de registro patronal
                                    If IsValid(spl(1)) Then
                                        HashTable.Add("RegistroPatronal", spl(1).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Registro patronal del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)


                                    End If

                                    ''Número de empleado
                                    If IsValid(spl(2)) Then
                                        HashTable.Add("NumEmpleado", spl(2).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo NumEmpleado del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)


                                    End If

                                    ''CURP
                                    If IsValid(spl(3)) Then
                                        HashTable.Add("CURP", spl(3).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Curp del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)


                                    End If

                                    ''Tipo de Regimen
                                    If IsValid(spl(4)) Then
                                        ' The catalog check converts the code with CInt, so
                                        ' non-numeric text throws and ends the import. A valid
                                        ' code is stored zero-padded, so "2" is stored as "002".
                                        HashTable.Add("TipoRegimen", ValidateField(spl(4).Trim, "TipoRegimen"))
                                    Else
                                        ErroMessage = String.Format("{0} (El campo TipoRegimen del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)


                                    End If

                                    'Numero de Seguridad Social
                                    If IsValid(spl(5)) Then
                                        HashTable.Add("NumSeguridadSocial", CStr(spl(5).Trim))
                                    Else
                                        ErroMessage = String.Format("{0} (El campo NumSeguridadSocial del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)


                                    End If

                                    ''FechaPago
                                    If IsValid(spl(6)) Then
                                        ' The parsed date is stored as text in the current
                                        ' culture. FillRow later turns it back into a Date through
                                        ' GetDate, which uses CDate with the same culture.
                                        HashTable.Add("FechaPago", CLS_DateTime.ParseExact(spl(6)).ToString())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo FechaPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    ''FechaInicialPago
                                    If IsValid(spl(7)) Then
                                        HashTable.Add("FechaInicialPago", CLS_DateTime.ParseExact(spl(7)).ToString())
                                    Else

                                        ErroMessage = String.Format("{0} (El campo FechaInicialPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                    ''FechaFinalPago
                                    If IsValid(spl(8)) Then
                                        HashTable.Add("FechaFinalPago", CLS_DateTime.ParseExact(spl(8)).ToString())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo Fecha final pago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                    ''NumDiasPagados
                                    If IsValid(spl(9)) Then
                                        ' Stored as read, without trimming.
                                        HashTable.Add("NumDiasPagados", spl(9))
                                    Else

                                        ErroMessage = String.Format("{0} (El campo NumDiasPagados del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If

                                    'Departamento
                                    HashTable.Add("Departamento", CStr(spl(10).Trim))

                                    'Clabe
                                    HashTable.Add("CLABE", ValidateField(spl(11).Trim, "CLABE"))

                                    'Banco
                                    HashTable.Add("Banco", ValidateField(spl(12).Trim, "Banco"))

                                    'FechaInicioRelLaboral
                                    If IsValid(spl(13)) Then
                                        ' Unlike the other dates, this one is stored as the value
                                        ' ParseExact returns rather than as text, and only when
                                        ' present; FillRow writes DBNull when the key is missing.
                                        ' Plain fields around it, such as Departamento and Puesto,
                                        ' are stored without checks, while CLABE and Banco hold
                                        ' Nothing when blank or rejected by ValidateField.
                                        HashTable.Add("FechaInicioRelLaboral", CLS_DateTime.ParseExact(spl(13).ToString()))
                                    End If

                                    'Antiguedad
                                    HashTable.Add("Antiguedad", CStr(spl(14).Trim))


                                    'Puesto
                                    HashTable.Add("Puesto", CStr(spl(15).Trim))

                                    'TipoContrato
                                    HashTable.Add("TipoContrato", CStr(spl(16).Trim))

                                    'TipoJornada
                                    HashTable.Add("TipoJornada", CStr(spl(17).Trim))

                                    'Periodicidad de Pago
                                    If IsValid(spl(18)) Then
                                        ' Mandatory. SalarioBaseCotApor below is kept as text and
                                        ' converted with Val in FillRow. RiesgoPuesto goes through
                                        ' the catalog, where non-blank, non-numeric text throws
                                        ' from CInt.
                                        HashTable.Add("PeriodicidadPago", spl(18).Trim())
                                    Else
                                        ErroMessage = String.Format("{0} (El campo PeriodicidadPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If

                                    'Salario base de cotización y aportaciones 
                                    HashTable.Add("SalarioBaseCotApor", CStr(spl(19).Trim))


                                    'RiesgoPuesto
                                    HashTable.Add("RiesgoPuesto", ValidateField(spl(20), "RiesgoPuesto"))

                                    'SalarioDiarioIntegrado
                                    HashTable.Add("SalarioDiarioIntegrado", CStr(spl(21).Trim))

                                    'ClaveNomina
                                    If IsValid(spl(2)) AndAlso IsValid(spl(7)) AndAlso IsValid(spl(8)) Then
                                        ' The payroll key concatenates the RFC, the untrimmed
                                        ' employee number, and the start and end dates as eight
                                        ' digits each in yyyyMMdd form. For employee 125 the key
                                        ' is the RFC, then "125", then sixteen digits. CDate
                                        ' parses the raw text with the current culture, so the
                                        ' dates must also be readable by CDate, or the import ends
                                        ' with an exception. When any of the three fields is
                                        ' blank, the key is omitted.
                                        HashTable.Add("ClaveNomina", String.Format("{0}{1}{2}{3}", RFC, spl(2), CDate(spl(7)).ToString("yyyyMMdd"), CDate(spl(8)).ToString("yyyyMMdd")))
                                    End If

                                End If

                            ' Each DP line yields one row: header values copied from the
                            ' Hashtable, then the earning's own columns, with movement letter "P".
                            ' The type code is padded and checked against the catalog. Clave is
                            ' only padded, so a blank Clave is stored as "000". Blank amounts
                            ' become DBNull; the others pass through Val.
                            Case "DP"
                                '       Percepciones del empleado (Detalle del percepcion DP). Es un grupo que puede repetirse n veces por documento
                                Record = spl(0)

                                'Validar longitud
                                If Validatelength(spl, groupCount, LineCounter) Then
                                    'Limpiar variable Row
                                    Row = BookDataSet.HeaderTable.NewRow()

                                    'Llenar fila a partir de Hashtable (usar HashTable)
                                    FillRow(Row, HashTable, idBitacora)


                                    'Insertar los campos
                                    'Tipo Percepcion
                                    If IsValid(spl(1)) Then
                                        ' An unknown type appends a message, and ValidateField
                                        ' returns Nothing, which is the value assigned here.
                                        Row("TipoPercepcion_Deduccion") = ValidateField(spl(1).Trim(), "TipoPercepcion_Deduccion")
                                    Else
                                        ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)

                                    End If
                                    'Clave
                                    Row("Clave") = ValidateField(spl(2).Trim(), "Clave")

                                    'Concepto
                                    Row("Concepto") = spl(3).Trim()

                                    'ImporteGravado
                                    Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(spl(4).Trim()), DBNull.Value, Val(spl(4)))

                                    'ImporteExento
                                    Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(spl(5).Trim()), DBNull.Value, Val(spl(5)))

                                    'TipoMovimiento
                                    Row("TipoMovimiento") = "P"
                                    'Agregar a la tabla
                                    BookDataSet.HeaderTable.Rows.Add(Row)
                                End If

                            ' Same layout and handling as DP, with movement letter "D". DP and DD
                            ' rows share the TipoPercepcion_Deduccion, Clave and amount columns
                            ' and differ only by that letter.
                            Case "DD"
                                '     Las deducciones del empleado (Detalle de la deducción DD). Es un grupo que puede repetirse n veces por documento.
                                'Tipo de registro
                                Record = spl(0)

                                'Validar longitud
                                If Validatelength(spl, groupCount, LineCounter) Then
                                    'Limpiar variable Row
                                    Row = BookDataSet.HeaderTable.NewRow()

                                    'Llenar fila a partir de Hashtable (usar HashTable)
                                    FillRow(Row, HashTable, idBitacora)


                                    'Insertar los campos
                                    'Tipo Percepcion
                                    If IsValid(spl(1)) Then
                                        Row("TipoPercepcion_Deduccion") = ValidateField(spl(1).Trim(), "TipoPercepcion_Deduccion")
                                    Else
                                        ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, groupCount)
                                    End If


                                    'Clave
                                    Row("Clave") = ValidateField(spl(2).Trim(), "Clave")

                                    'Concepto
                                    Row("Concepto") = spl(3).Trim()

                                    'ImporteGravado
                                    Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(spl(4).Trim()), DBNull.Value, Val(spl(4)))

                                    'ImporteExento
                                    Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(spl(5).Trim()), DBNull.Value, Val(spl(5)))

                                    'TipoMovimiento
                                    Row("TipoMovimiento") = "D"
                                    'Agregar a la tabla
                                    BookDataSet.HeaderTable.Rows.Add(Row)
                                End If

                            ' Days and type are stored as raw text, and the discount through Val;
                            ' blank fields become DBNull. Movement letter "I". Needs 4 elements.
                            Case "DI"
                                '       Grupo de los días de incapacidad (DI). n registros opcionales por documento.
                                'Tipo de registro
                                Record = spl(0)

                                'Validar longitud
                                If Validatelength(spl, groupCount, LineCounter) Then
                                    'Limpiar variable Row
                                    Row = BookDataSet.HeaderTable.NewRow()

                                    'Llenar fila a partir de Hashtable (usar HashTable)
                                    FillRow(Row, HashTable, idBitacora)

                                    'Insertar los campos
                                    Row("DiasIncapacidad") = IIf(String.IsNullOrWhiteSpace(spl(1).Trim()), DBNull.Value, spl(1))

                                    'tipoIncapacidadImporte
                                    Row("TipoIncapacidad") = IIf(String.IsNullOrWhiteSpace(spl(2).Trim()), DBNull.Value, spl(2))

                                    Row("DescuentoIncapacidad") = IIf(String.IsNullOrWhiteSpace(spl(3).Trim()), DBNull.Value, Val(spl(3)))

                                    Row("TipoMovimiento") = "I"
                                    'Agregar a la tabla
                                    BookDataSet.HeaderTable.Rows.Add(Row)

                                End If

                            ' Overtime rows, with movement letter "H". Needs 5 elements.
                            Case "DH"
                                '         Grupo de las horas extra del empleado (DH). n registros opcionales por documento. 
                                'Tipo de registro
                                Record = spl(0)

                                If Validatelength(spl, groupCount, LineCounter) Then
                                    Row = BookDataSet.HeaderTable.NewRow()
                                    'Rellenar fila a partir de HashTable (usar HashTable)
                                    FillRow(Row, HashTable, idBitacora)

                                    '       Insertar campos
                                    'Dias horas extra
                                    'Si tipoHoras = "Dobles" ó "Triples"

                                    If Not String.IsNullOrWhiteSpace(spl(2).Trim) Then

                                        ' Normalizes the hour type regardless of case or
                                        ' surrounding spaces: " dobles " becomes "Dobles" and
                                        ' "TRIPLES" becomes "Triples". Any other value is kept as
                                        ' written, untrimmed.
                                        Select Case spl(2).ToUpper.Trim
                                            Case Is = "DOBLES" : spl(2) = "Dobles"
                                            Case Is = "TRIPLES" : spl(2) = "Triples"
                                        End Select

                                    End If


                                    ' Days and hours are stored as raw text; only the paid amount
                                    ' goes through Val.
                                    Row("DiasHorasExtra") = IIf(String.IsNullOrWhiteSpace(spl(1).Trim()), DBNull.Value, spl(1))

                                    'TipoHorasExtra
                                    Row("TipoHorasExtra") = IIf(String.IsNullOrWhiteSpace(spl(2).Trim()), DBNull.Value, spl(2))

                                    ''HorasExtra
                                    Row("HorasExtra") = IIf(String.IsNullOrWhiteSpace(spl(3).Trim()), DBNull.Value, spl(3))


                                    '''Importe pagado 
                                    Row("ImportePagadoHorasExtra") = IIf(String.IsNullOrWhiteSpace(spl(4).Trim()), DBNull.Value, Val(spl(4)))

                                    Row("TipoMovimiento") = "H"
                                    'Agregar a la tabla
                                    BookDataSet.HeaderTable.Rows.Add(Row)
                                End If
                            ' Closes the employee block. A fresh Hashtable lets the next FE, FD,
                            ' FO and GT add their keys without duplicate-key errors, and rows
                            ' already added keep the values copied into them. RFC and groupCount
                            ' are not reset.
                            Case "FR"

                                HashTable = New Hashtable()

                                ClaveNomina = String.Empty

                        End Select

                    Else
                        Throw New Exception($"Linea Incorrecta, no tiene datos Linea:[{LineCounter}]")

                    End If
                End While

                ' Nothing is written to the log when no detail rows were produced, for example a
                ' file with only header records.
                If BookDataSet IsNot Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                    ' Stores the rows under the file name, meaning the text after the last
                    ' backslash, which is the same value kept in NameFile.
                    objBitacoraBAL.Save(BookDataSet.HeaderTable, txtPath.Split("\"c).Last)

                    Dim objBitacoraInfo As New CLS_BitacoraInfo
                    ' Loads the log entry by the id reserved before parsing, so its error flag can
                    ' be updated after the rows are stored.
                    objBitacoraInfo = objBitacoraBAL.GetentityObject(idBitacora)

                    If objBitacoraInfo IsNot Nothing Then
                        ' Any accumulated message marks the entry as having errors, including
                        ' non-fatal ones such as an unknown bank code.
                        If Not String.IsNullOrWhiteSpace(ErroMessage) Then
                            objBitacoraInfo.HasError = True

                        Else
                            objBitacoraInfo.HasError = False
                        End If

                        objBitacoraBAL.Save(objBitacoraInfo)
                    End If

                End If

            Catch ex As Exception
                ' Wraps any failure with the current line number, the latest RFC and the tag of
                ' the last record processed. The original message and stack trace are appended as
                ' text; the original exception is not attached as InnerException. Rows are stored
                ' only after the loop, so a failure while reading any line leaves no rows stored
                ' by this method.
                Dim mensage = String.Format("EL error fue en la linea " & LineCounter & " RFC " & RFC & " el registro {0}{1} ", Record, vbCrLf)
                Throw New Exception(mensage & ex.Message & vbNewLine & ex.StackTrace)

            Finally
                If fileReader IsNot Nothing Then
                    fileReader.Dispose()
                End If
            End Try


            ' Reached after a full read; the results are in BookDataSet and ErroMessage.
            Return Nothing
        End Function


        '  Almacenamiento de los datos en las tablas  destinoes. 
        ''' <summary>
        ''' Almacenamiento de los datos en las tablas  destinoes.
        ''' </summary>
        ''' <param name="BookDataSet"></param>
        ''' <remarks></remarks>
        Sub Save(ByRef BookDataSet As CLS_BookDataset)

            ' Expects the dataset produced by ImportDocument. An absent or empty dataset is
            ' skipped without error; otherwise the dataset's own Update persists the rows.
            If BookDataSet IsNot Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                BookDataSet.Update()
            End If

        End Sub

        ''' <summary>
        ''' Método que llena un registro(Row) a partir de una tabla de Hash (HashTable)
        ''' </summary>
        ''' <param name="Row">Campos a llenar</param>
        ''' <param name="HashTable">Valores a poner en el Row</param>
        ''' <remarks></remarks>
        Private Sub FillRow(ByRef Row As DataRow, ByVal HashTable As Hashtable, ByVal CNomina As Integer)

            ' Copies the current block's header values into a detail row. Hashtable returns
            ' Nothing for a missing key instead of throwing, so a field skipped by validation, or
            ' a group absent from the block, arrives as Nothing.
            Row("Serie") = HashTable("Serie")
            Row("Sucursal") = HashTable("Sucursal")
            Row("Moneda") = HashTable("Moneda")
            Row("TipodeCambio") = HashTable("TipodeCambio")
            Row("NoControl") = HashTable("NoControl")
            Row("MetodoPago") = HashTable("MetodoPago")
            Row("CondicionesDePago") = HashTable("CondicionesDePago")
            Row("FormaPago") = HashTable("FormaPago")
            Row("RFC") = HashTable("RFC")
            Row("RazonSocial") = HashTable("RazonSocial")
            Row("Calle") = HashTable("Calle")
            Row("NoExterior") = HashTable("NoExterior")
            Row("NoInterior") = HashTable("NoInterior")
            Row("Referencia") = HashTable("Referencia")
            Row("Colonia") = HashTable("Colonia")
            Row("Localidad") = HashTable("Localidad")
            Row("Municipio") = HashTable("Municipio")
            Row("Estado") = HashTable("Estado")
            Row("Pais") = HashTable("Pais")
            Row("CodigoPostal") = HashTable("CodigoPostal")
            Row("Email") = HashTable("Email")

            ' Val turns the stored text or number into a Double. IVAImporte was kept as text, so
            ' this is where it becomes numeric.
            Row("Subtotal") = Val(HashTable("Subtotal"))
            Row("IVAImporte") = Val(HashTable("IVAImporte"))
            ' The parameter carries the log id from ImportDocument, not a payroll key.
            Row("IdBitacora") = CNomina
            Row("Total") = Val(HashTable("Total"))
            ' Comes from the FD record; without an FD in the block it is Nothing.
            Row("ConceptoPago") = HashTable("ConceptoPago")


            Row("EncObservaciones1") = HashTable("EncObservaciones1")
            Row("EncObservaciones2") = HashTable("EncObservaciones2")
            Row("EncObservaciones3") = HashTable("EncObservaciones3")
            Row("EncObservaciones4") = HashTable("EncObservaciones4")
            Row("EncObservaciones5") = HashTable("EncObservaciones5")
            Row("EncObservaciones6") = HashTable("EncObservaciones6")
            Row("EncObservaciones7") = HashTable("EncObservaciones7")
            Row("EncObservaciones8") = HashTable("EncObservaciones8")
            Row("EncObservaciones9") = HashTable("EncObservaciones9")
            Row("EncObservaciones10") = HashTable("EncObservaciones10")

            ' GT fields. Without a GT record in the block these are all Nothing, and the three
            ' payment dates below become the default Date.
            Row("RegistroPatronal") = HashTable("RegistroPatronal")
            Row("NumEmpleado") = HashTable("NumEmpleado")
            Row("CURP") = HashTable("CURP")
            Row("TipoRegimen") = HashTable("TipoRegimen")
            Row("NumSeguridadSocial") = HashTable("NumSeguridadSocial")
            ' GetDate returns the default Date when the key is missing: Nothing becomes a null
            ' String, and GetDate then returns Nothing as a Date.
            Row("FechaPago") = GetDate(HashTable("FechaPago"))
            Row("FechaInicialPago") = GetDate(HashTable("FechaInicialPago"))
            Row("FechaFinalPago") = GetDate(HashTable("FechaFinalPago"))
            Row("NumDiasPagados") = HashTable("NumDiasPagados")

            Row("Departamento") = HashTable("Departamento")
            Row("CLABE") = HashTable("CLABE")
            Row("Banco") = HashTable("Banco")
            ' A missing start date gives DBNull rather than the default Date used for the three
            ' payment dates above. IIf still evaluates GetDate on the missing value, which returns
            ' a default Date that is then discarded.
            Row("FechaInicioRelLaboral") = IIf((HashTable("FechaInicioRelLaboral") IsNot Nothing), GetDate(HashTable("FechaInicioRelLaboral")), DBNull.Value)

            Row("Antiguedad") = HashTable("Antiguedad")
            Row("Puesto") = HashTable("Puesto")
            Row("TipoContrato") = HashTable("TipoContrato")
            Row("TipoJornada") = HashTable("TipoJornada")
            Row("PeriodicidadPago") = HashTable("PeriodicidadPago")

            ' Nothing when GT lacked the employee number or either period date.
            Row("ClaveNomina") = HashTable("ClaveNomina")
            ' Every row gets the fixed value "2".
            Row("Version") = "2"
            Row("SalarioBaseCotApor") = Val(HashTable("SalarioBaseCotApor"))
            Row("RiesgoPuesto") = HashTable("RiesgoPuesto")
            Row("SalarioDiarioIntegrado") = Val(HashTable("SalarioDiarioIntegrado"))

        End Sub

        ''' <summary>
        ''' Parses the text with CDate and rebuilds a Date from its year, month and day, dropping
        ''' any time of day: a value at 10:30 comes back as midnight of the same day. Null or empty
        ''' text gives the default Date.
        ''' </summary>
        Private Function GetDate(ByVal Fecha As String) As Date

            If Not String.IsNullOrEmpty(Fecha) Then
                Dim dateAux As Date = CDate(Fecha)
                Dim tempStr As String() = {Nothing}
                tempStr = dateAux.ToString("yyyy/MM/dd").Split("/"c)
                dateAux = New Date(CInt(tempStr(0)), CInt(tempStr(1)), CInt(tempStr(2)))

                Return dateAux
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Treats the value as present when its text has at least one non-whitespace character; a
        ''' non-string value is first turned into text. Callers must not pass Nothing, since GetType
        ''' is called on it. Every call here passes a split field, which is never Nothing.
        ''' </summary>
        Private Function IsValid(ByVal value) As Boolean
            If value.GetType() IsNot GetType(String) Then
                value = value.ToString()
            End If

            If Not String.IsNullOrWhiteSpace(value) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Validamos los campos de TipoRegimen , banco , RiesgoPuesto para buscar su codigo SAT
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <param name="FieldName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ValidateField(ByVal Value As String, ByVal FieldName As String) As String


            ' Normalizes a field and checks it against its catalog or length rule, returning the
            ' normalized value on success and Nothing otherwise. Catalog misses and wrong lengths
            ' append a message naming the field and the current RFC. A blank Banco, RiesgoPuesto
            ' or CLABE returns Nothing with no message, and so does a FieldName not listed.
            ' TipoRegimen and RiesgoPuesto go through CInt, so non-numeric input throws instead.
            Select Case FieldName
                Case Is = "TipoRegimen"

                    ' The code is checked as an integer and only then padded, so "02" is accepted
                    ' when 2 is in the catalog and is stored as "002".
                    If CLS_Catalogos.CLS_TipoRegimen.VerifyCode(CInt(Value)) Then
                        Value = FillValues(Value)
                        Return Value
                    Else
                        ErroMessage = String.Format("{0} (Verificar el campo TipoRegimen del RFC " & RFC & " el valor " & Value & " no existe en el catalogo de TipoRegimen.)" & vbCrLf & " ", ErroMessage)
                    End If


                Case Is = "Banco"

                    If Not String.IsNullOrWhiteSpace(Value) Then

                        ' Bank codes are padded before the catalog lookup, so the catalog is
                        ' queried with three-character text: "2" is looked up as "002".
                        Value = FillValues(Value)

                        If Not CLS_Catalogos.CLS_Bancos.VerifyCode(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo Banco del RFC " & RFC & " el valor " & Value & " no existe en el catalogo de bancos.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If

                Case Is = "RiesgoPuesto"
                    If Not String.IsNullOrWhiteSpace(Value) Then

                        ' Blank values skip this CInt call, so only non-blank, non-numeric text
                        ' throws.
                        If CLS_Catalogos.CLS_RiesgoPuesto.VerifyCode(CInt(Value)) Then
                            Value = FillValues(Value)
                            Return Value
                        Else
                            ErroMessage = String.Format("{0} (Verificar el campo RiesgoPuesto del RFC " & RFC & " el valor " & Value & " no existe en el catalogo de RiesgoPuesto.)" & vbCrLf & " ", ErroMessage)
                        End If

                    End If
                Case Is = "TipoPercepcion_Deduccion"
                    ' Padded before the lookup, as Banco is. The caller checks for blank first, so
                    ' ImportDocument never sends an empty value here.
                    Value = FillValues(Value)
                    If Not CLS_Catalogos.CLS_TipoPercepcion_Deduccion.VerifyCode(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoPercepcion_Deduccion del RFC " & RFC & " el valor " & Value & " no existe en el catalogo de TipoPercepcion_Deduccion. " & vbCrLf, ErroMessage)
                    Else
                        Return Value
                    End If

                Case Is = "CLABE"
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        ' Only the length of 18 characters is checked, not the characters
                        ' themselves.
                        If Value.Length <> 18 Then
                            ErroMessage = String.Format("{0} (Verificar el campo CLABE del RFC " & RFC & " la longitud del valor " & Value & " Debe ser de 18 digitos.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If
                Case Is = "Clave"
                    ' Clave has no catalog and is only padded: "5" becomes "005", and a blank
                    ' value becomes "000".
                    Value = FillValues(Value)
                    Return Value

                Case Is = "Curp"
                    If Value.Length <> 18 Then
                        ErroMessage = String.Format("{0} (Verificar el campo Curp del RFC " & RFC & " la longitud del valor " & Value & " Debe ser de 18 digitos.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If
                Case Is = "RFC"
                    ' Exactly 13 characters are required. A 12-character value appends a message,
                    ' and the RFC key ends up holding Nothing.
                    If Value.Length <> 13 Then
                        ErroMessage = String.Format("{0} (Verificar el campo RFC del RFC " & RFC & " la longitud del valor " & Value & " Debe ser de 13 digitos.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If

            End Select

            ' Reached by every rejected, blank or unlisted case.
            Return Nothing
        End Function


        ''' <summary>
        ''' Acomodamos los codigos para que tenga tres digitos 001... 
        ''' </summary>
        ''' <param name="Value"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function FillValues(ByVal Value As String) As String
            ' Left-pads the trimmed value with zeros to three characters: "7" becomes "007", "45"
            ' becomes "045", and "1234" is returned unchanged. An empty value becomes "000".
            Dim NValue = String.Empty

            NValue = Value.Trim()

            'Enteros
            If NValue.Length < 3 Then
                ' The surrounding If keeps this loop, which runs at least once, from padding
                ' values that already have three characters.
                Do
                    NValue = String.Format("0{0}", NValue)
                Loop While NValue.Length < 3
            End If

            Return NValue
        End Function

        ''' <summary>
        ''' Checks that a split record has at least the element count its tag needs, counting the
        ''' tag itself: FE 25, FD 2, FO 11, GT 22, DP and DD 6, DI 4, DH 5. Extra fields are
        ''' allowed. A short record throws with the line and group numbers. The messages give the
        ''' count without the tag, so FE's "24 posiciones" means 25 elements.
        ''' </summary>
        Private Function Validatelength(ByVal Split As String(), ByVal Grupo As Integer, ByVal LineCounter As Integer) As Boolean
            Try

                ' Unlike the dispatch in ImportDocument, the tag is upper-cased here. A tag not
                ' listed falls through to return False; ImportDocument calls this only for the
                ' listed tags.
                Select Case CStr(Split(0)).ToUpper()
                    Case Is = "FE"

                        If Split.Length >= 25 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": la longitud del apartado FE en el grupo " & Grupo & " debe ser de 24 posiciones. favor de verificarlo.")
                        End If

                    Case Is = "FD"

                        If Split.Length >= 2 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado FD en el grupo " & Grupo & " debe ser de 1 posicion. Favor de verificarlo")
                        End If

                    Case Is = "FO"

                        If Split.Length >= 11 Then

                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado FO en el grupo " & Grupo & " debe ser de 10 posiciones. Favor de verificarlo")
                        End If

                    Case Is = "GT"

                        If Split.Length >= 22 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado GT en el grupo " & Grupo & " debe ser de 21 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DP"

                        If Split.Length >= 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DP en el grupo " & Grupo & " debe ser de 5 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DD"

                        If Split.Length >= 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DD en el grupo " & Grupo & " debe ser de 5 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DI"

                        If Split.Length >= 4 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DI en el grupo " & Grupo & " debe ser de 3 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DH"

                        If Split.Length >= 5 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DH en el grupo " & Grupo & " debe ser de 4 posiciones. Favor de verificarlos. ")
                        End If

                End Select


            Catch ex As Exception

                Throw ex

            End Try


            ' Reached only for unlisted tags, because each listed tag either returns True or
            ' throws.
            Return False
        End Function


    End Class
End Namespace
