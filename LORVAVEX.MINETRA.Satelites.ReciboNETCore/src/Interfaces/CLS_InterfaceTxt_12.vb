' Reads a pipe-separated text file of tagged lines into the header table of a new CLS_BookDataset,
' adding one row per detail line. Lines tagged FE, FD, GR, DE, EM and RE fill a shared Hashtable
' with the current receipt's header values. DP, DD, DH, DI, DS, DJ and DO lines each build a row
' that FillRow stamps with those values plus that line's own extras, and FR clears the tables for
' the next receipt. ValidateField pads codes, checks them against catalog classes and appends
' problems to ErroMessage without stopping, while Validatelength throws on a wrong field count.
' Finished rows go to CLS_BitacoraBAL, which also records HasError.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Business

Namespace Interfaces

    ''' <summary>
    ''' Clase que se encarga de realizar la lectura de archivos de texto plano, con el formato definido para importador de RecibosCFDI
    ''' </summary>
    Public Class CLS_InterfaceTxt_12
        ''' <summary>
        ''' Collects the validation messages of an import as text, most of them appended after the
        ''' earlier ones with a line break. A message does not stop the import. After the loop, a
        ''' nonblank value sets HasError on the log entry. Read it after ImportDocument returns to
        ''' see which fields failed.
        ''' </summary>
        Public Property ErroMessage As String = String.Empty

        ''' <summary>
        ''' Holds the RFC from index 9 of the latest FE line, trimmed. It feeds only error messages
        ''' and the ClaveNomina key. It keeps its value after FR until the next FE replaces it.
        ''' </summary>
        Dim RFC As String = String.Empty
        ''' <summary>
        ''' Holds the employee number from index 9 of the latest RE line, trimmed, and most
        ''' ValidateField messages quote it. Until the next RE replaces it, messages raised on the
        ''' FE to EM lines of a later receipt still name the previous employee.
        ''' </summary>
        Dim NumEmpleado As String = String.Empty
        ''' <summary>
        ''' Set at the start of each import to the last backslash-separated segment of the input
        ''' path.
        ''' </summary>
        Dim NameFile As String = String.Empty
        ''' <summary>
        ''' Emptied on each FR line. The key written to the rows is built in the header Hashtable
        ''' under the same name, not in this field.
        ''' </summary>
        Dim ClaveNomina As String = String.Empty

        ''' <summary>
        ''' Catalog lookup objects, one per coded field. Each stays Nothing until ValidateField
        ''' first needs it and is then kept on the instance, so a file with many lines creates each
        ''' lookup only once per instance.
        ''' </summary>
        Dim SatBancosBAL As CLS_SATBancosBAL
        Dim SatEstadosBAL As CLS_SATEstadosBAL
        Dim SatOrigenRecursoBAL As CLS_SATOrigenRecursoBAL
        Dim SatPeriodicidadPagoBAL As CLS_SATPeriodicidadPagoBAL
        Dim SatRiesgoPuestoBAL As CLS_SATRiesgoPuestoBAL
        Dim SatTipoContratoBAL As CLS_SATTipoContratoBAL
        Dim SatTipoDeduccionBAL As CLS_SATTipoDeduccionBAL
        Dim SatTipoPercepcionBAL As CLS_SATTipoPercepcionBAL
        Dim SatTipoHorasExtraBAL As CLS_SATTipoHorasBAL
        Dim SatTipoIncapacidadBAL As CLS_SATTipoIncapacidadBAL
        Dim SatTipoJornadaBAL As CLS_SATTipoJornadaBAL
        Dim SatTipoOtroPagoBAL As CLS_SATTipoOtroPagoBAL
        Dim SatTipoNominaBAL As CLS_SATTipoNominaBAL
        Dim SatTipoRegimenBAL As CLS_SATTipoRegimenBAL

        ''' <summary>
        ''' Lee desde un archivo de texto la información y la vuelca en el conjunto de datos que le es entregado como parámetro.
        ''' </summary>
        ''' <param name="txtPath">Ruta donde se encuentra el archivo txt con la información a ser importada.</param>
        ''' <param name="BookDataSet">Conjunto de datos donde se vuelca la información importada.</param>
        Public Function ImportDocument(ByVal txtPath As String, ByRef BookDataSet As CLS_BookDataset) As String
            ' One-based count of FE lines seen so far, so receipt groups are numbered in file
            ' order. It appears in messages and exceptions and is 0 for any line read before the
            ' first FE.
            Dim Grupo As Integer = 0
            ' Physical line number, which also counts blank and unknown lines. It is raised before
            ' the line is parsed, so a failure reports the line that caused it.
            Dim LineCounter As Integer
            ' Holds the tag of the last line that set it, and the Catch block quotes it. EM, RE
            ' and FR lines do not set it, so a failure on an EM or RE line reports the tag of an
            ' earlier line.
            Dim Elemento As String = String.Empty

            LineCounter = 0
            Dim reader As IO.StreamReader = Nothing

            Try
                Dim Delimiter() As String = {Nothing}
                Dim Columns As String = ""
                Columns = "DS||Clave|Concepto|ImporteGravado|ImporteExento|DetExtraNumerico1|DetExtraNumerico2|DetExtraNumerico3|DetExtraNumerico4|DetExtraNumerico5|DetExtraNumerico6|DetExtraNumerico7|DetExtraNumerico8|DetExtraNumerico9|DetExtraNumerico10|DetObservaciones1|DetObservaciones2|DetObservaciones3|DetObservaciones4|DetObservaciones5|DetObservaciones6|DetObservaciones7|DetObservaciones8|DetObservaciones9|DetObservaciones10|SeparacionTotalPagado|SeparacionNumAniosServicio|SeparacionUltimoSueldoMensOrd|SeparacionIngresoAcumulable|SeparacionIngresoNoAcumulable"

                Delimiter = Columns.Split("|")

                ' The Finally block disposes this reader on every exit: normal end, the early
                ' Return for a blank RFC, and any exception.
                reader = New IO.StreamReader(txtPath, System.Text.Encoding.Default)

                ' The ByRef parameter is replaced by a new dataset, so whatever the caller passed
                ' in is discarded and the caller's variable receives the rows built here.
                BookDataSet = New CLS_BookDataset("eRecibos", "1>2")
                ' Only the text after the last backslash is kept, so a path written with forward
                ' slashes is kept whole.
                NameFile = txtPath.Split("\").Last()

                ' Placeholder only: every detail case takes a fresh NewRow before it fills any
                ' column.
                Dim Row As DataRow = BookDataSet.HeaderTable.NewRow()
                ' Holds the header values of the current receipt, keyed by column name.
                ' Hashtable.Add throws on a key that is already present, so a second FE, GR, RE or
                ' similar line inside one group ends the import through the Catch. Each group must
                ' therefore be closed by FR before the next one starts.
                Dim Hashtable As Hashtable = New Hashtable()
                ' Holds the per-line extras (DetExtraNumerico and DetObservaciones) for the detail
                ' row being built. It is replaced by an empty table after each DP, DD, DH, DI and
                ' DS row, so one line's extras never reach the next row.
                Dim HTManren As Hashtable = New Hashtable()

                Dim SatBitacoraBAL As New CLS_BitacoraBAL()
                ' Log id fetched before any line is read and written to IdBitacora of every row.
                ' After the rows are handed to the log, the same id is used to read the entry back
                ' and set HasError.
                Dim CNomina As Int32 = SatBitacoraBAL.GetNextIdBitacora()

                ' Peek returns -1 at the end of the stream, so the loop also reads a last line
                ' that has no line break.
                While reader.Peek() >= 0
                    Dim line As String = String.Empty
                    Dim splitDash() As String = {Nothing}
                    line = reader.ReadLine()

                    ' In VB, comparing a String with Nothing treats Nothing as empty, so cleaning
                    ' is skipped for empty lines too. The negated class passed to CleanDiacritics
                    ' matches every character except underscore, @, pipe, ASCII letters, digits,
                    ' space, comma, period, slash and hyphen. The pipe is listed in the class, so
                    ' field separators are not among the characters it matches.
                    If line <> Nothing Then
                        line = CLS_RegEx.CleanDiacritics(line, "[^_@|a-zA-Z0-9 ,./-]")
                    End If

                    LineCounter = LineCounter + 1
                    ' An empty line splits into one empty element and matches no tag, so it is
                    ' counted but produces nothing. Tags are compared exactly, so lowercase or
                    ' unknown tags are skipped silently.
                    splitDash = line.Split("|")


                    Select Case splitDash(0)
                        Case "FE"

                            ' Only FE advances the group number, so every message raised by the
                            ' lines that follow it carries this FE's number.
                            Grupo = Grupo + 1

                            ' For every tag handled in this Select, Validatelength either returns
                            ' True or throws, so the body runs whenever control gets past it. FE
                            ' needs exactly 25 elements: the tag and 24 fields.
                            Elemento = splitDash(0)

                            'Validamos el tamano de los elementos
                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                ' Index 9 is read before the other fields so that the blank check
                                ' below and every message in this block can quote the RFC.
                                RFC = splitDash(9).Trim()

                                ' A blank RFC stops the import at once, adding this message.
                                ' Rows already added stay in BookDataSet, but the log block at the
                                ' end is skipped.
                                If String.IsNullOrWhiteSpace(RFC) Then
                                    ErroMessage &= "El bloque FE no contiene RFC." & vbCrLf
                                    Return Nothing
                                End If

                                ' Serie has no default, so a blank Serie adds no key and FillRow
                                ' reads it back as Nothing. Sucursal is added even when it is an
                                ' empty string.
                                If IsValid(splitDash(1)) Then Hashtable.Add("Serie", splitDash(1).Trim())
                                Hashtable.Add("Sucursal", splitDash(2).Trim())

                                ' Blank optional fields get defaults: Moneda becomes MXN,
                                ' TipodeCambio the Integer 1, MetodoPago NA, CondicionesDePago an
                                ' empty string and FormaPago the single-payment text. IIf
                                ' evaluates both branches, and Trim of a blank element still
                                ' succeeds.
                                If IsValid(splitDash(3)) Then Hashtable.Add("Moneda", splitDash(3).Trim()) Else Hashtable.Add("Moneda", "MXN")

                                Hashtable.Add("TipodeCambio", IIf(String.IsNullOrWhiteSpace(splitDash(4)), 1, splitDash(4).Trim()))
                                Hashtable.Add("NoControl", splitDash(5).Trim())

                                If IsValid(splitDash(6)) Then Hashtable.Add("MetodoPago", splitDash(6).Trim()) Else Hashtable.Add("MetodoPago", "NA")

                                If IsValid(splitDash(7)) Then Hashtable.Add("CondicionesDePago", splitDash(7).Trim()) Else Hashtable.Add("CondicionesDePago", "")

                                If IsValid(splitDash(8)) Then Hashtable.Add("FormaPago", splitDash(8).Trim()) Else Hashtable.Add("FormaPago", "En una sola exhibición")

                                ' ValidateField returns Nothing and appends a message when the
                                ' trimmed RFC is not exactly 13 characters. A 12-character RFC
                                ' therefore stores Nothing under the RFC key, while the RFC field
                                ' keeps the text for later messages.
                                Hashtable.Add("RFC", ValidateField(splitDash(9).Trim(), "RFC", splitDash))

                                ' A missing RazonSocial, Pais, CodigoPostal, Subtotal or Total
                                ' only appends a message naming the RFC and the group. The key is
                                ' left out and reading continues.
                                If IsValid(splitDash(10)) Then
                                    Hashtable.Add("RazonSocial", splitDash(10).Trim())
                                Else
                                    ErroMessage = String.Format("{0} (El campo Razon Social del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(11)) Then Hashtable.Add("Calle", splitDash(11).Trim()) Else Hashtable.Add("Calle", "")

                                If IsValid(splitDash(12)) Then Hashtable.Add("NoExterior", splitDash(12).Trim())

                                ' A blank NoInterior is stored as DBNull, while blank Referencia,
                                ' Localidad and Email are stored as empty strings. FillRow copies
                                ' each value unchanged because neither one is Nothing.
                                Hashtable.Add("NoInterior", IIf(String.IsNullOrWhiteSpace(splitDash(13)), DBNull.Value, splitDash(13).Trim()))
                                Hashtable.Add("Referencia", IIf(String.IsNullOrWhiteSpace(splitDash(14)), String.Empty, splitDash(14).Trim()))

                                If IsValid(splitDash(15)) Then Hashtable.Add("Colonia", splitDash(15).Trim()) Else Hashtable.Add("Colonia", "")


                                Hashtable.Add("Localidad", IIf(String.IsNullOrWhiteSpace(splitDash(16)), String.Empty, splitDash(16).Trim()))

                                If IsValid(splitDash(17)) Then Hashtable.Add("Municipio", splitDash(17).Trim())
                                ' Estado is stored trimmed with no check, so an empty element
                                ' becomes an empty string.
                                Hashtable.Add("Estado", splitDash(18).Trim())

                                If IsValid(splitDash(19)) Then
                                    Hashtable.Add("Pais", splitDash(19).Trim())
                                Else
                                    ErroMessage = String.Format("{0} (El campo Pais del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(20)) Then
                                    Hashtable.Add("CodigoPostal", splitDash(20).Trim())
                                Else
                                    ErroMessage = String.Format("{0} (El campo Codigo postal del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                Hashtable.Add("Email", IIf(String.IsNullOrWhiteSpace(splitDash(21)), String.Empty, splitDash(21).Trim()))

                                If IsValid(splitDash(22)) Then
                                    ' Subtotal and Total are stored as Double through Val, which
                                    ' reads leading numeric text and stops at the first character
                                    ' it cannot use. So 1234.50 gives 1234.5, and 12,000 gives 12.
                                    Hashtable.Add("Subtotal", Val(splitDash(22)))
                                Else
                                    ErroMessage = String.Format("{0} (El campo Subtotal del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If


                                ' Val of any text produces a number whose string form is not
                                ' blank, so this test passes and the raw trimmed text is stored. A
                                ' blank element stores an empty string, and FillRow's Val turns
                                ' that into 0.
                                If IsValid(Val(splitDash(23)).ToString()) Then
                                    Hashtable.Add("IVAImporte", splitDash(23).Trim())
                                Else
                                    ErroMessage = String.Format("{0} (El campo IvaImporte del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(24)) Then
                                    Hashtable.Add("Total", Val(splitDash(24)))
                                Else
                                    ErroMessage = String.Format("{0} (El campo Total del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                            End If

                        Case "FD"
                            ' FD needs exactly 2 elements. Its concept is copied to every row, and
                            ' GR also puts it at the end of ClaveNomina, so FD must come before GR
                            ' for the key to include it. A blank concept falls back to the fixed
                            ' payroll text.
                            Elemento = splitDash(0)

                            If Validatelength(splitDash, Grupo, LineCounter) Then


                                If IsValid(splitDash(1)) Then
                                    Hashtable.Add("ConceptoPago", splitDash(1).Trim())
                                Else
                                    Hashtable.Add("ConceptoPago", "Pago de nómina")
                                End If
                            End If

                        ' GR needs exactly 6 elements: TipoNomina, then the payment, start and end
                        ' dates, then the days paid.
                        Case "GR"
                            Elemento = splitDash(0)

                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                If IsValid(splitDash(1)) Then
                                    ' A TipoNomina that is not in its catalog is stored as
                                    ' Nothing, and a message is appended.
                                    Hashtable.Add("TipoNomina", ValidateField(splitDash(1).Trim(), "TipoNomina", splitDash))
                                Else
                                    ErroMessage = String.Format("{0} (El campo Tipo de Nomina del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(2)) Then
                                    ' Each date is parsed by CLS_DateTime.ParseExact and kept as
                                    ' the text of its ToString. FillRow turns the text back into a
                                    ' date through GetDate, and the ClaveNomina step below parses
                                    ' it again with CDate, both in the current culture.
                                    Hashtable.Add("FechaPago", LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(splitDash(2)).ToString())
                                Else
                                    ErroMessage = String.Format("{0} (El campo FechaPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(3)) Then
                                    Hashtable.Add("FechaInicialPago", LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(splitDash(3)).ToString())
                                Else
                                    ErroMessage = String.Format("{0} (El campo FechaInicialPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(4)) Then
                                    Hashtable.Add("FechaFinalPago", LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(splitDash(4)).ToString())
                                Else
                                    ErroMessage = String.Format("{0} (El campo Fecha final pago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(5)) Then
                                    ' Days paid keep the original text when Val reads a value
                                    ' above zero. Otherwise the string 1 is stored, so 0, -3 or
                                    ' text that starts with a letter all become 1.
                                    Hashtable.Add("NumDiasPagados", IIf(Val(splitDash(5)) > 0, splitDash(5), "1"))
                                Else
                                    ErroMessage = String.Format("{0} (El campo NumDiasPagados del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If


                                ' ClaveNomina is built only when TipoNomina and both period dates
                                ' are present. It holds the RFC, the placeholder "@NumEmp", both
                                ' dates as yyyyMMdd and the payment concept of FD. The RE line later
                                ' swaps the placeholder for the employee number, so GR must come
                                ' before RE. For employee 57 the key becomes RFC, then "57", then
                                ' both dates, then the concept.
                                If IsValid(splitDash(1)) AndAlso IsValid(splitDash(3)) AndAlso IsValid(splitDash(4)) Then
                                    ' Hashtable indexing returns Nothing for an absent key, so the
                                    ' concept part of the key is empty if no FD line came before
                                    ' this GR. CDate parses the two date strings stored just
                                    ' above.
                                    Hashtable.Add("ClaveNomina", String.Format("{0}@NumEmp{1}{2}{3}", RFC, CDate(Hashtable("FechaInicialPago")).ToString("yyyyMMdd"), CDate(Hashtable("FechaFinalPago")).ToString("yyyyMMdd"), Hashtable("ConceptoPago".ToString())))
                                End If
                            End If

                        Case "DE"
                            ' DE needs exactly 21 elements. Indices 1 to 10 are numeric extras
                            ' stored as Double through Val, and 11 to 20 are text observations
                            ' stored untrimmed. Blank elements add no key.
                            Elemento = splitDash(0)


                            If Validatelength(splitDash, Grupo, LineCounter) Then


                                If IsValid(splitDash(1)) Then Hashtable.Add("EncExtraNumerico1", Val(splitDash(1)))
                                If IsValid(splitDash(2)) Then Hashtable.Add("EncExtraNumerico2", Val(splitDash(2)))
                                If IsValid(splitDash(3)) Then Hashtable.Add("EncExtraNumerico3", Val(splitDash(3)))
                                If IsValid(splitDash(4)) Then Hashtable.Add("EncExtraNumerico4", Val(splitDash(4)))
                                If IsValid(splitDash(5)) Then Hashtable.Add("EncExtraNumerico5", Val(splitDash(5)))
                                If IsValid(splitDash(6)) Then Hashtable.Add("EncExtraNumerico6", Val(splitDash(6)))
                                If IsValid(splitDash(7)) Then Hashtable.Add("EncExtraNumerico7", Val(splitDash(7)))
                                If IsValid(splitDash(8)) Then Hashtable.Add("EncExtraNumerico8", Val(splitDash(8)))
                                If IsValid(splitDash(9)) Then Hashtable.Add("EncExtraNumerico9", Val(splitDash(9)))
                                If IsValid(splitDash(10)) Then Hashtable.Add("EncExtraNumerico10", Val(splitDash(10)))

                                If IsValid(splitDash(11)) Then Hashtable.Add("EncObservaciones1", splitDash(11))
                                If IsValid(splitDash(12)) Then Hashtable.Add("EncObservaciones2", splitDash(12))
                                If IsValid(splitDash(13)) Then Hashtable.Add("EncObservaciones3", splitDash(13))
                                If IsValid(splitDash(14)) Then Hashtable.Add("EncObservaciones4", splitDash(14))
                                If IsValid(splitDash(15)) Then Hashtable.Add("EncObservaciones5", splitDash(15))
                                If IsValid(splitDash(16)) Then Hashtable.Add("EncObservaciones6", splitDash(16))
                                If IsValid(splitDash(17)) Then Hashtable.Add("EncObservaciones7", splitDash(17))
                                If IsValid(splitDash(18)) Then Hashtable.Add("EncObservaciones8", splitDash(18))
                                If IsValid(splitDash(19)) Then Hashtable.Add("EncObservaciones9", splitDash(19))
                                If IsValid(splitDash(20)) Then Hashtable.Add("EncObservaciones10", splitDash(20))

                            End If

                        Case "EM"

                            ' EM needs exactly 6 elements. It must come before RE, because RE
                            ' passes the RegistroPatronal stored here to the TipoContrato check.
                            ' Without EM, that check treats the register as blank.
                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                If IsValid(splitDash(1)) Then Hashtable.Add("EmisorCurp", splitDash(1))
                                If IsValid(splitDash(2)) Then Hashtable.Add("RegistroPatronal", splitDash(2))
                                If IsValid(splitDash(3)) Then Hashtable.Add("RfcPatronOrigen", splitDash(3))

                                ' An OrigenRecurso that is not in its catalog is stored as Nothing
                                ' with a message. MontoRecursoPropio is stored as a Double.
                                If IsValid(splitDash(4)) Then Hashtable.Add("OrigenRecurso", ValidateField(splitDash(4), "OrigenRecurso", splitDash))
                                If IsValid(splitDash(5)) Then Hashtable.Add("MontoRecursoPropio", Val(splitDash(5)))

                            End If


                        Case "RE"


                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                ' The employee number is captured first, so every ValidateField
                                ' message raised while this RE line is read names this employee
                                ' and not the previous one.
                                NumEmpleado = splitDash(9).Trim()

                                If IsValid(splitDash(1)) Then
                                    Hashtable.Add("CURP", splitDash(1))
                                Else
                                    ErroMessage = String.Format("{0} (El campo Curp del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(2)) Then Hashtable.Add("NumSeguridadSocial", splitDash(2))

                                If IsValid(splitDash(3)) Then
                                    Hashtable.Add("FechaInicioRelLaboral", LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(splitDash(3)).ToString())
                                Else
                                    ErroMessage = String.Format("{0} (El campo FechaPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(4)) Then
                                    ' Zero parts are removed from the seniority duration. For
                                    ' example, P0Y3M0D becomes P3M0D, then P3M; P2Y0M5D becomes
                                    ' P2Y5D.
                                    Hashtable.Add("Antiguedad", splitDash(4).Replace("P0Y", "P").Replace("Y0M", "Y").Replace("M0D", "M"))
                                End If

                                If IsValid(splitDash(5)) Then
                                    ' TipoContrato is padded to two digits and checked against the
                                    ' RegistroPatronal from EM. A register with contract 09, 10 or
                                    ' 99 appends a message, and so does no register with contracts
                                    ' 01 to 08. The padded code is stored even when it is not in
                                    ' the catalog.
                                    Hashtable.Add("TipoContrato", ValidateField(splitDash(5), "TipoContrato", splitDash, Hashtable("RegistroPatronal")))
                                Else
                                    ErroMessage = String.Format("{0} (El campo TipoContrato del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(6)) Then Hashtable.Add("Sindicalizado", splitDash(6))
                                If IsValid(splitDash(7)) Then Hashtable.Add("TipoJornada", ValidateField(splitDash(7), "TipoJornada", splitDash))


                                If IsValid(splitDash(8)) Then
                                    ' TipoRegimen is cross-checked with the TipoContrato stored
                                    ' just above, so the order of these two Adds matters. Moving
                                    ' this step earlier would pass Nothing as the contract.
                                    Hashtable.Add("TipoRegimen", ValidateField(splitDash(8), "TipoRegimen", splitDash, Hashtable("TipoContrato")))
                                Else
                                    ErroMessage = String.Format("{0} (El campo TipoRegimen del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If


                                If IsValid(splitDash(9)) Then
                                    Hashtable.Add("NumEmpleado", splitDash(9))
                                Else
                                    ErroMessage = String.Format("{0} (El campo NumEmpleado del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(10)) Then Hashtable.Add("Departamento", splitDash(10))
                                If IsValid(splitDash(11)) Then Hashtable.Add("Puesto", splitDash(11))
                                If IsValid(splitDash(12)) Then Hashtable.Add("RiesgoPuesto", ValidateField(splitDash(12), "RiesgoPuesto", splitDash))
                                If IsValid(splitDash(13)) Then
                                    Hashtable.Add("PeriodicidadPago", ValidateField(splitDash(13), "PeriodicidadPago", splitDash))
                                Else
                                    ErroMessage = String.Format("{0} (El campo PeriodicidadPago del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                ' Banco is validated even when blank, because a blank bank code is
                                ' an error only when the account at index 15 is filled and is not
                                ' 10 characters long. A blank code returns Nothing, so the key is
                                ' added with Nothing and FillRow stores DBNull.
                                Hashtable.Add("Banco", ValidateField(splitDash(14), "Banco", splitDash))

                                ' An account shorter than 10 characters is zero-padded to 11.
                                ' Lengths 10, 11, 15, 16 and 18 are kept as given. Any other
                                ' length appends a message and stores Nothing.
                                If IsValid(splitDash(15)) Then Hashtable.Add("CuentaBancaria", ValidateField(splitDash(15).Trim(), "CuentaBancaria", splitDash))

                                If IsValid(splitDash(16)) Then Hashtable.Add("SalarioBaseCotApor", Val(splitDash(16)))
                                If IsValid(splitDash(17)) Then Hashtable.Add("SalarioDiarioIntegrado", Val(splitDash(17)))
                                If IsValid(splitDash(18)) Then
                                    ' ClaveEntFed is stored only when the states catalog has it.
                                    ' Otherwise Nothing is stored and a message is appended.
                                    Hashtable.Add("ClaveEntFed", ValidateField(splitDash(18), "ClaveEntFed", splitDash))
                                Else
                                    ErroMessage = String.Format("{0} (El campo ClaveEntFed del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                If IsValid(splitDash(19)) Then Hashtable.Add("SubRFCLabora", splitDash(19))
                                If IsValid(splitDash(20)) Then Hashtable.Add("SubPorcentajeTiempo", splitDash(20))


                                ' The placeholder is replaced by the untrimmed employee element,
                                ' so an employee number written with spaces keeps them in the key.
                                ' The step is skipped when GR built no key.
                                If Not (Hashtable("ClaveNomina") Is Nothing) Then
                                    Hashtable("ClaveNomina") = Hashtable("ClaveNomina").ToString().Replace("@NumEmp", splitDash(9))
                                End If

                            End If

                        Case "DP"
                            ' DP has 9 or 28 elements. The 28-element form puts ten numeric extras
                            ' (8 to 17) and ten observations (18 to 27) into HTManren before
                            ' FillRow copies them. The 9-element form adds none.
                            Elemento = splitDash(0)


                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                Row = BookDataSet.HeaderTable.NewRow()

                                If splitDash.Length = 28 Then


                                    If IsValid(splitDash(8)) Then HTManren.Add("DetExtraNumerico1", Val(splitDash(8)))
                                    If IsValid(splitDash(9)) Then HTManren.Add("DetExtraNumerico2", Val(splitDash(9)))
                                    If IsValid(splitDash(10)) Then HTManren.Add("DetExtraNumerico3", Val(splitDash(10)))
                                    If IsValid(splitDash(11)) Then HTManren.Add("DetExtraNumerico4", Val(splitDash(11)))
                                    If IsValid(splitDash(12)) Then HTManren.Add("DetExtraNumerico5", Val(splitDash(12)))
                                    If IsValid(splitDash(13)) Then HTManren.Add("DetExtraNumerico6", Val(splitDash(13)))
                                    If IsValid(splitDash(14)) Then HTManren.Add("DetExtraNumerico7", Val(splitDash(14)))
                                    If IsValid(splitDash(15)) Then HTManren.Add("DetExtraNumerico8", Val(splitDash(15)))
                                    If IsValid(splitDash(16)) Then HTManren.Add("DetExtraNumerico9", Val(splitDash(16)))
                                    If IsValid(splitDash(17)) Then HTManren.Add("DetExtraNumerico10", Val(splitDash(17)))

                                    If IsValid(splitDash(18)) Then HTManren.Add("DetObservaciones1", splitDash(18))
                                    If IsValid(splitDash(19)) Then HTManren.Add("DetObservaciones2", splitDash(19))
                                    If IsValid(splitDash(20)) Then HTManren.Add("DetObservaciones3", splitDash(20))
                                    If IsValid(splitDash(21)) Then HTManren.Add("DetObservaciones4", splitDash(21))
                                    If IsValid(splitDash(22)) Then HTManren.Add("DetObservaciones5", splitDash(22))
                                    If IsValid(splitDash(23)) Then HTManren.Add("DetObservaciones6", splitDash(23))
                                    If IsValid(splitDash(24)) Then HTManren.Add("DetObservaciones7", splitDash(24))
                                    If IsValid(splitDash(25)) Then HTManren.Add("DetObservaciones8", splitDash(25))
                                    If IsValid(splitDash(26)) Then HTManren.Add("DetObservaciones9", splitDash(26))
                                    If IsValid(splitDash(27)) Then HTManren.Add("DetObservaciones10", splitDash(27))

                                End If

                                ' FillRow runs before this line's own columns are set. It supplies
                                ' the receipt header and the extras, and the assignments below
                                ' fill the perception columns, which FillRow does not touch.
                                FillRow(Row, Hashtable, HTManren, CNomina)

                                'Deducciones/Percepciones
                                If IsValid(splitDash(1)) Then
                                    ' The type code is padded to three digits and stored even when
                                    ' it is not in the perception catalog. In that case a message
                                    ' is also appended.
                                    Row("TipoPercepcion_Deduccion") = ValidateField(splitDash(1).Trim(), "TipoPercepcion", splitDash)
                                Else
                                    ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                ' Clave is left-padded with zeros to three characters through
                                ' FillValues, so 7 becomes 007. Longer codes are kept whole.
                                Row("Clave") = ValidateField(splitDash(2).Trim(), "Clave", splitDash)
                                ' Runs of whitespace inside the concept are reduced to a single
                                ' space, so two or more spaces between words become one.
                                Row("Concepto") = Text.RegularExpressions.Regex.Replace(splitDash(3).Trim(), "\s+", " ")

                                ' An amount column gets DBNull for a blank element and a Double
                                ' from Val otherwise, so a blank amount stays distinct from an
                                ' explicit 0.
                                Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(splitDash(5).Trim), DBNull.Value, Val(splitDash(5)))


                                Row("AccionValorMercado") = IIf(String.IsNullOrWhiteSpace(splitDash(6).Trim), DBNull.Value, Val(splitDash(6)))
                                Row("AccionPrecioAlOtorgarse") = IIf(String.IsNullOrWhiteSpace(splitDash(7).Trim), DBNull.Value, Val(splitDash(7)))

                                Row("TipoMovimiento") = "P"

                                ' The row is added only after every column is set. An exception
                                ' above leaves it out of the table.
                                BookDataSet.HeaderTable.Rows.Add(Row)

                                HTManren = New Hashtable()

                            End If
                        Case "DD"
                            ' DD passes with 5 or more elements. When it has more than 5, indices
                            ' 5 to 24 are all read, so the line must have the full 25; a shorter
                            ' one raises IndexOutOfRangeException, which the Catch reports with
                            ' the line number. These extras are stored as raw text, and FillRow's
                            ' Val converts the numeric ones.
                            Elemento = splitDash(0)


                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                Row = BookDataSet.HeaderTable.NewRow()


                                If splitDash.Length > 5 Then

                                    If IsValid(splitDash(5)) Then HTManren.Add("DetExtraNumerico1", splitDash(5))
                                    If IsValid(splitDash(6)) Then HTManren.Add("DetExtraNumerico2", splitDash(6))
                                    If IsValid(splitDash(7)) Then HTManren.Add("DetExtraNumerico3", splitDash(7))
                                    If IsValid(splitDash(8)) Then HTManren.Add("DetExtraNumerico4", splitDash(8))
                                    If IsValid(splitDash(9)) Then HTManren.Add("DetExtraNumerico5", splitDash(9))
                                    If IsValid(splitDash(10)) Then HTManren.Add("DetExtraNumerico6", splitDash(10))
                                    If IsValid(splitDash(11)) Then HTManren.Add("DetExtraNumerico7", splitDash(11))
                                    If IsValid(splitDash(12)) Then HTManren.Add("DetExtraNumerico8", splitDash(12))
                                    If IsValid(splitDash(13)) Then HTManren.Add("DetExtraNumerico9", splitDash(13))
                                    If IsValid(splitDash(14)) Then HTManren.Add("DetExtraNumerico10", splitDash(14))
                                    If IsValid(splitDash(15)) Then HTManren.Add("DetObservaciones1", splitDash(15))
                                    If IsValid(splitDash(16)) Then HTManren.Add("DetObservaciones2", splitDash(16))
                                    If IsValid(splitDash(17)) Then HTManren.Add("DetObservaciones3", splitDash(17))
                                    If IsValid(splitDash(18)) Then HTManren.Add("DetObservaciones4", splitDash(18))
                                    If IsValid(splitDash(19)) Then HTManren.Add("DetObservaciones5", splitDash(19))
                                    If IsValid(splitDash(20)) Then HTManren.Add("DetObservaciones6", splitDash(20))
                                    If IsValid(splitDash(21)) Then HTManren.Add("DetObservaciones7", splitDash(21))
                                    If IsValid(splitDash(22)) Then HTManren.Add("DetObservaciones8", splitDash(22))
                                    If IsValid(splitDash(23)) Then HTManren.Add("DetObservaciones9", splitDash(23))
                                    If IsValid(splitDash(24)) Then HTManren.Add("DetObservaciones10", splitDash(24))

                                End If

                                FillRow(Row, Hashtable, HTManren, CNomina)

                                If IsValid(splitDash(1)) Then
                                    ' Deduction codes use the deduction catalog, which returns
                                    ' Nothing for an unknown code; the perception check keeps the
                                    ' padded code. DD reads only ImporteGravado and leaves
                                    ' ImporteExento unset.
                                    Row("TipoPercepcion_Deduccion") = ValidateField(splitDash(1).Trim(), "TipoDeduccion", splitDash)
                                Else
                                    ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                Row("Clave") = ValidateField(splitDash(2).Trim(), "Clave", splitDash)
                                Row("Concepto") = Text.RegularExpressions.Regex.Replace(splitDash(3).Trim(), "\s+", " ")


                                Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                Row("TipoMovimiento") = "D"

                                BookDataSet.HeaderTable.Rows.Add(Row)
                                HTManren = New Hashtable()

                            End If
                        Case "DH"
                            ' DH reads its type, code, concept and two amounts from the front of
                            ' the line and the overtime fields from the end. A 32-element line
                            ' also carries the twenty extras at 8 to 27.
                            Elemento = splitDash(0)

                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                Row = BookDataSet.HeaderTable.NewRow()

                                'Deducciones/Percepciones
                                If IsValid(splitDash(1)) Then
                                    Row("TipoPercepcion_Deduccion") = ValidateField(splitDash(1).Trim(), "TipoPercepcion", splitDash)
                                Else
                                    ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                End If

                                Row("Clave") = ValidateField(splitDash(2).Trim(), "Clave", splitDash)
                                ' Unlike DP and DD, the concept here is only trimmed, so runs of
                                ' spaces inside it are kept.
                                Row("Concepto") = splitDash(3).Trim()


                                Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(splitDash(5).Trim), DBNull.Value, Val(splitDash(5)))

                                Row("TipoMovimiento") = "H"

                                If splitDash.Length = 32 Then
                                    If IsValid(splitDash(8)) Then HTManren.Add("DetExtraNumerico1", Val(splitDash(8)))
                                    If IsValid(splitDash(9)) Then HTManren.Add("DetExtraNumerico2", Val(splitDash(9)))
                                    If IsValid(splitDash(10)) Then HTManren.Add("DetExtraNumerico3", Val(splitDash(10)))
                                    If IsValid(splitDash(11)) Then HTManren.Add("DetExtraNumerico4", Val(splitDash(11)))
                                    If IsValid(splitDash(12)) Then HTManren.Add("DetExtraNumerico5", Val(splitDash(12)))
                                    If IsValid(splitDash(13)) Then HTManren.Add("DetExtraNumerico6", Val(splitDash(13)))
                                    If IsValid(splitDash(14)) Then HTManren.Add("DetExtraNumerico7", Val(splitDash(14)))
                                    If IsValid(splitDash(15)) Then HTManren.Add("DetExtraNumerico8", Val(splitDash(15)))
                                    If IsValid(splitDash(16)) Then HTManren.Add("DetExtraNumerico9", Val(splitDash(16)))
                                    If IsValid(splitDash(17)) Then HTManren.Add("DetExtraNumerico10", Val(splitDash(17)))


                                    If IsValid(splitDash(18)) Then HTManren.Add("DetObservaciones1", splitDash(18))
                                    If IsValid(splitDash(19)) Then HTManren.Add("DetObservaciones2", splitDash(19))
                                    If IsValid(splitDash(20)) Then HTManren.Add("DetObservaciones3", splitDash(20))
                                    If IsValid(splitDash(21)) Then HTManren.Add("DetObservaciones4", splitDash(21))
                                    If IsValid(splitDash(22)) Then HTManren.Add("DetObservaciones5", splitDash(22))
                                    If IsValid(splitDash(23)) Then HTManren.Add("DetObservaciones6", splitDash(23))
                                    If IsValid(splitDash(24)) Then HTManren.Add("DetObservaciones7", splitDash(24))
                                    If IsValid(splitDash(25)) Then HTManren.Add("DetObservaciones8", splitDash(25))
                                    If IsValid(splitDash(26)) Then HTManren.Add("DetObservaciones9", splitDash(26))
                                    If IsValid(splitDash(27)) Then HTManren.Add("DetObservaciones10", splitDash(27))

                                End If

                                FillRow(Row, Hashtable, HTManren, CNomina)
                                ' The four overtime fields end the line: at 8, or at 28 after the 20 extras. Overtime days and
                                ' hours stay as text. The overtime type is padded to two characters and checked against its catalog.
                                Row("DiasHorasExtra") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 4).Trim), DBNull.Value, splitDash(splitDash.Length - 4))
                                Row("TipoHorasExtra") = ValidateField(splitDash(splitDash.Length - 3).Trim(), "TipoHorasExtra", splitDash)
                                Row("HorasExtra") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 2).Trim), DBNull.Value, splitDash(splitDash.Length - 2))
                                Row("ImportePagadoHorasExtra") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 1).Trim), DBNull.Value, Val(splitDash(splitDash.Length - 1)))
                                BookDataSet.HeaderTable.Rows.Add(Row)
                                HTManren = New Hashtable()

                            End If

                        Case "DI"
                            ' DI has 5, 11 or 31 elements. The 11- and 31-element forms hold type,
                            ' code, concept and amounts at 1 to 5 and the three disability fields
                            ' at the end. Only the 31-element form carries extras.
                            Elemento = splitDash(0)

                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                Row = BookDataSet.HeaderTable.NewRow()

                                If splitDash.Length > 5 Then


                                    'Deducciones/Percepciones
                                    If IsValid(splitDash(1)) Then
                                        ' The code is looked up in one catalog: the perception
                                        ' catalog when the raw field is exactly "014", otherwise
                                        ' the deduction catalog. The comparison
                                        ' uses the untrimmed, unpadded field, so "14" is treated
                                        ' as a deduction here.
                                        Row("TipoPercepcion_Deduccion") = If(splitDash(1) = "014", ValidateField(splitDash(1).Trim(), "TipoPercepcion", splitDash), ValidateField(splitDash(1).Trim(), "TipoDeduccion", splitDash))
                                    Else
                                        ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                    End If

                                    Row("Clave") = ValidateField(splitDash(2).Trim(), "Clave", splitDash)
                                    Row("Concepto") = splitDash(3).Trim()


                                    Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                    Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(splitDash(5).Trim), DBNull.Value, Val(splitDash(5)))

                                    Row("TipoMovimiento") = "I"

                                    If splitDash.Length = 31 Then
                                        If IsValid(splitDash(8)) Then HTManren.Add("DetExtraNumerico1", Val(splitDash(8)))
                                        If IsValid(splitDash(9)) Then HTManren.Add("DetExtraNumerico2", Val(splitDash(9)))
                                        If IsValid(splitDash(10)) Then HTManren.Add("DetExtraNumerico3", Val(splitDash(10)))
                                        If IsValid(splitDash(11)) Then HTManren.Add("DetExtraNumerico4", Val(splitDash(11)))
                                        If IsValid(splitDash(12)) Then HTManren.Add("DetExtraNumerico5", Val(splitDash(12)))
                                        If IsValid(splitDash(13)) Then HTManren.Add("DetExtraNumerico6", Val(splitDash(13)))
                                        If IsValid(splitDash(14)) Then HTManren.Add("DetExtraNumerico7", Val(splitDash(14)))
                                        If IsValid(splitDash(15)) Then HTManren.Add("DetExtraNumerico8", Val(splitDash(15)))
                                        If IsValid(splitDash(16)) Then HTManren.Add("DetExtraNumerico9", Val(splitDash(16)))
                                        If IsValid(splitDash(17)) Then HTManren.Add("DetExtraNumerico10", Val(splitDash(17)))


                                        If IsValid(splitDash(18)) Then HTManren.Add("DetObservaciones1", splitDash(18))
                                        If IsValid(splitDash(19)) Then HTManren.Add("DetObservaciones2", splitDash(19))
                                        If IsValid(splitDash(20)) Then HTManren.Add("DetObservaciones3", splitDash(20))
                                        If IsValid(splitDash(21)) Then HTManren.Add("DetObservaciones4", splitDash(21))
                                        If IsValid(splitDash(22)) Then HTManren.Add("DetObservaciones5", splitDash(22))
                                        If IsValid(splitDash(23)) Then HTManren.Add("DetObservaciones6", splitDash(23))
                                        If IsValid(splitDash(24)) Then HTManren.Add("DetObservaciones7", splitDash(24))
                                        If IsValid(splitDash(25)) Then HTManren.Add("DetObservaciones8", splitDash(25))
                                        If IsValid(splitDash(26)) Then HTManren.Add("DetObservaciones9", splitDash(26))
                                        If IsValid(splitDash(27)) Then HTManren.Add("DetObservaciones10", splitDash(27))

                                    End If

                                    FillRow(Row, Hashtable, HTManren, CNomina)
                                    ' Days, type and discount end the line: at 8, or at 28 after the 20 extras. The stored type is
                                    ' passed as the rule key. Days and discount must be text CInt can convert, and decimals are rounded;
                                    ' a blank one is stored as DBNull (IIf evaluates both arguments, so ValidateField still logs it).
                                    Row("DiasIncapacidad") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 3).Trim()), DBNull.Value, ValidateField(splitDash(splitDash.Length - 3).Trim(), "DiasIncapacidad", splitDash, Row("TipoPercepcion_Deduccion")))
                                    Row("TipoIncapacidad") = ValidateField(splitDash(splitDash.Length - 2).Trim(), "TipoIncapacidad", splitDash, Row("TipoPercepcion_Deduccion"))
                                    Row("DescuentoIncapacidad") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 1).Trim()), DBNull.Value, ValidateField(splitDash(splitDash.Length - 1).Trim(), "DescuentoIncapacidad", splitDash, Row("TipoPercepcion_Deduccion")))

                                Else

                                    ' In the 5-element form, the element at index 2 serves as both
                                    ' Clave and DiasIncapacidad, and the element at index 4 as
                                    ' both ImporteExento and DescuentoIncapacidad. The concept is
                                    ' a fixed text.
                                    If IsValid(splitDash(1)) Then
                                        Row("TipoPercepcion_Deduccion") = If(splitDash(1) = "014", ValidateField(splitDash(1).Trim(), "TipoPercepcion", splitDash), ValidateField(splitDash(1).Trim(), "TipoDeduccion", splitDash))
                                    Else
                                        ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                    End If

                                    Row("Clave") = ValidateField(splitDash(2).Trim(), "Clave", splitDash)
                                    Row("Concepto") = "INCAPACIDAD"
                                    Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                    Row("TipoMovimiento") = "I"

                                    Row("DiasIncapacidad") = IIf(String.IsNullOrWhiteSpace(splitDash(2).Trim()), DBNull.Value, ValidateField(splitDash(2).Trim(), "DiasIncapacidad", splitDash, Row("TipoPercepcion_Deduccion")))
                                    Row("TipoIncapacidad") = ValidateField(splitDash(3).Trim(), "TipoIncapacidad", splitDash, Row("TipoPercepcion_Deduccion"))
                                    Row("DescuentoIncapacidad") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim()), DBNull.Value, ValidateField(splitDash(4).Trim(), "DescuentoIncapacidad", splitDash, Row("TipoPercepcion_Deduccion")))


                                    ' This overload skips HTManren, so the short form gets no
                                    ' detail extras from FillRow.
                                    FillRow(Row, Hashtable, CNomina)

                                End If

                                BookDataSet.HeaderTable.Rows.Add(Row)
                                HTManren = New Hashtable()

                            End If

                        Case "DS"
                            Elemento = splitDash(0)

                            ' DS passes with 6 elements or with 13 or more. Only the 33-element
                            ' form has its extras at 8 to 27 read.
                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                Row = BookDataSet.HeaderTable.NewRow()


                                ' In the full DS layouts the concept fields are at 1 to 5 and the five severance amounts end
                                ' the line: at 8 to 12, or at 28 to 32 after the 20 extras. The short 6-element layout
                                ' carries only those five amounts, at 1 to 5, with a fixed concept
                                ' and no type or code.
                                If splitDash.Length > 6 Then


                                    'Deducciones/Percepciones
                                    If IsValid(splitDash(1)) Then
                                        Row("TipoPercepcion_Deduccion") = ValidateField(splitDash(1).Trim(), "TipoPercepcion", splitDash)
                                    Else
                                        ErroMessage = String.Format("{0} (El campo TipoPercepcion_Deduccion del RFC {1} en el grupo {2} es obligatorio)" & vbCrLf, ErroMessage, RFC, Grupo)
                                    End If

                                    Row("Clave") = ValidateField(splitDash(2).Trim(), "Clave", splitDash)
                                    Row("Concepto") = splitDash(3).Trim()

                                    Row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                    Row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(splitDash(5).Trim), DBNull.Value, Val(splitDash(5)))

                                    Row("TipoMovimiento") = "S"

                                    If splitDash.Length = 33 Then
                                        If IsValid(splitDash(8)) Then HTManren.Add("DetExtraNumerico1", Val(splitDash(8)))
                                        If IsValid(splitDash(9)) Then HTManren.Add("DetExtraNumerico2", Val(splitDash(9)))
                                        If IsValid(splitDash(10)) Then HTManren.Add("DetExtraNumerico3", Val(splitDash(10)))
                                        If IsValid(splitDash(11)) Then HTManren.Add("DetExtraNumerico4", Val(splitDash(11)))
                                        If IsValid(splitDash(12)) Then HTManren.Add("DetExtraNumerico5", Val(splitDash(12)))
                                        If IsValid(splitDash(13)) Then HTManren.Add("DetExtraNumerico6", Val(splitDash(13)))
                                        If IsValid(splitDash(14)) Then HTManren.Add("DetExtraNumerico7", Val(splitDash(14)))
                                        If IsValid(splitDash(15)) Then HTManren.Add("DetExtraNumerico8", Val(splitDash(15)))
                                        If IsValid(splitDash(16)) Then HTManren.Add("DetExtraNumerico9", Val(splitDash(16)))
                                        If IsValid(splitDash(17)) Then HTManren.Add("DetExtraNumerico10", Val(splitDash(17)))

                                        If IsValid(splitDash(18)) Then HTManren.Add("DetObservaciones1", splitDash(18))
                                        If IsValid(splitDash(19)) Then HTManren.Add("DetObservaciones2", splitDash(19))
                                        If IsValid(splitDash(20)) Then HTManren.Add("DetObservaciones3", splitDash(20))
                                        If IsValid(splitDash(21)) Then HTManren.Add("DetObservaciones4", splitDash(21))
                                        If IsValid(splitDash(22)) Then HTManren.Add("DetObservaciones5", splitDash(22))
                                        If IsValid(splitDash(23)) Then HTManren.Add("DetObservaciones6", splitDash(23))
                                        If IsValid(splitDash(24)) Then HTManren.Add("DetObservaciones7", splitDash(24))
                                        If IsValid(splitDash(25)) Then HTManren.Add("DetObservaciones8", splitDash(25))
                                        If IsValid(splitDash(26)) Then HTManren.Add("DetObservaciones9", splitDash(26))
                                        If IsValid(splitDash(27)) Then HTManren.Add("DetObservaciones10", splitDash(27))

                                    End If

                                    FillRow(Row, Hashtable, HTManren, CNomina)
                                    ' The five severance amounts are read by offset from the end
                                    ' of the line, so the same statements serve the 13- and
                                    ' 33-element layouts.
                                    Row("SepTotalPagado") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 5).Trim), DBNull.Value, Val(splitDash(splitDash.Length - 5)))
                                    Row("SepNumAniosServicio") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 4).Trim), DBNull.Value, Val(splitDash(splitDash.Length - 4)))
                                    Row("SepUltimoSueldoMensOrd") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 3).Trim), DBNull.Value, Val(splitDash(splitDash.Length - 3)))
                                    Row("SepIngresoAcumulable") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 2).Trim), DBNull.Value, Val(splitDash(splitDash.Length - 2)))
                                    Row("SepIngresoNoAcumulable") = IIf(String.IsNullOrWhiteSpace(splitDash(splitDash.Length - 1).Trim), DBNull.Value, Val(splitDash(splitDash.Length - 1)))

                                Else

                                    ' The short form sets no type, code or taxable amounts, and
                                    ' FillRow without HTManren leaves the detail extras unset.
                                    Row("Concepto") = "SEPARACION"
                                    Row("TipoMovimiento") = "S"
                                    Row("SepTotalPagado") = IIf(String.IsNullOrWhiteSpace(splitDash(1).Trim), DBNull.Value, Val(splitDash(1)))
                                    Row("SepNumAniosServicio") = IIf(String.IsNullOrWhiteSpace(splitDash(2).Trim), DBNull.Value, Val(splitDash(2)))
                                    Row("SepUltimoSueldoMensOrd") = IIf(String.IsNullOrWhiteSpace(splitDash(3).Trim), DBNull.Value, Val(splitDash(3)))
                                    Row("SepIngresoAcumulable") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                    Row("SepIngresoNoAcumulable") = IIf(String.IsNullOrWhiteSpace(splitDash(5).Trim), DBNull.Value, Val(splitDash(5)))

                                    FillRow(Row, Hashtable, CNomina)

                                End If

                                BookDataSet.HeaderTable.Rows.Add(Row)
                                HTManren = New Hashtable()

                            End If

                        Case "DJ"
                            ' DJ needs exactly 6 elements: five retirement amounts at 1 to 5, each
                            ' DBNull when blank. DJ neither uses nor clears HTManren.
                            Elemento = splitDash(0)

                            If Validatelength(splitDash, Grupo, LineCounter) Then

                                Row = BookDataSet.HeaderTable.NewRow()

                                FillRow(Row, Hashtable, CNomina)
                                Row("JubTotalPagado") = IIf(String.IsNullOrWhiteSpace(splitDash(1).Trim), DBNull.Value, Val(splitDash(1)))
                                Row("JubTotalParcialidad") = IIf(String.IsNullOrWhiteSpace(splitDash(2).Trim), DBNull.Value, Val(splitDash(2)))
                                Row("JubMontoDiario") = IIf(String.IsNullOrWhiteSpace(splitDash(3).Trim), DBNull.Value, Val(splitDash(3)))
                                Row("JubIngresoAcumulable") = IIf(String.IsNullOrWhiteSpace(splitDash(4).Trim), DBNull.Value, Val(splitDash(4)))
                                Row("JubIngresoNoAcumulable") = IIf(String.IsNullOrWhiteSpace(splitDash(5).Trim), DBNull.Value, Val(splitDash(5)))

                                Row("TipoMovimiento") = "J"


                                BookDataSet.HeaderTable.Rows.Add(Row)

                            End If

                        Case "DO"
                            ' DO needs exactly 9 elements. TipoOtroPago is set first because the
                            ' concept, amount, subsidy and compensation checks below read it back
                            ' from the row as their dependent value.
                            Elemento = splitDash(0)

                            If Validatelength(splitDash, Grupo, LineCounter) Then


                                Row = BookDataSet.HeaderTable.NewRow()

                                FillRow(Row, Hashtable, CNomina)

                                ' A blank or zero TipoOtroPago skips the catalog and stores
                                ' Nothing. Otherwise it is padded to three digits, so 2 becomes
                                ' 002, and a code not in the catalog also stores Nothing with a
                                ' message.
                                Row("TipoOtroPago") = ValidateField(splitDash(1).Trim(), "TipoOtroPago", splitDash)
                                Row("OtroPagoClave") = ValidateField(splitDash(2).Trim(), "OtroPagoClave", splitDash)
                                Row("OtroPagoConcepto") = ValidateField(splitDash(3).Trim(), "OtroPagoConcepto", splitDash, Row("TipoOtroPago"))

                                Row("OtroPagoImporte") = ValidateField(splitDash(4).Trim(), "OtroPagoImporte", splitDash, Row("TipoOtroPago"))
                                Row("OtroPagoSubsidioCausado") = ValidateField(splitDash(5).Trim(), "OtroPagoSubsidioCausado", splitDash, Row("TipoOtroPago"))
                                Row("CompensacionSaldoAFavor") = ValidateField(splitDash(6).Trim(), "CompensacionSaldoAFavor", splitDash, Row("TipoOtroPago"))
                                Row("CompensacionAnio") = ValidateField(splitDash(7).Trim(), "CompensacionAnio", splitDash, Row("TipoOtroPago"))
                                ' The remaining balance is the only DO amount not passed through
                                ' ValidateField. It is DBNull when blank and a Double otherwise.
                                Row("CompensacionRemanenteSalFav") = IIf(String.IsNullOrWhiteSpace(splitDash(8).Trim), DBNull.Value, Val(splitDash(8)))
                                Row("TipoMovimiento") = "O"

                                BookDataSet.HeaderTable.Rows.Add(Row)

                            End If


                        ' FR closes a receipt. Both tables are replaced, so the next FE can add
                        ' its keys again without a duplicate-key exception and no header value
                        ' from this receipt reaches the next receipt's rows. FR has no length
                        ' check, and its fields are ignored.
                        Case "FR"

                            Hashtable = New Hashtable()
                            HTManren = New Hashtable()

                            ClaveNomina = String.Empty


                    End Select

                End While

                ' The log step runs only when at least one detail row was built. A file with
                ' header lines but no detail lines leaves the log untouched.
                If Not (BookDataSet Is Nothing OrElse BookDataSet.HeaderTable.Rows.Count <= 0) Then

                    ' The header table goes to CLS_BitacoraBAL.Save together with the file name,
                    ' computed the same way as NameFile.
                    SatBitacoraBAL.Save(BookDataSet.HeaderTable, txtPath.Split("\").Last())

                    Dim SatBitacoraInfo As New CLS_BitacoraInfo()
                    ' The entry is read back by the id fetched before the loop. If none is found,
                    ' HasError is left unset and nothing more is saved.
                    SatBitacoraInfo = SatBitacoraBAL.GetentityObject(CNomina)

                    If Not SatBitacoraInfo Is Nothing Then
                        ' HasError reflects everything on ErroMessage. This class never clears
                        ' that property, so it also holds messages left on the instance from
                        ' earlier calls.
                        If Not String.IsNullOrWhiteSpace(ErroMessage) Then
                            SatBitacoraInfo.HasError = True
                        Else
                            SatBitacoraInfo.HasError = False
                        End If

                        SatBitacoraBAL.Save(SatBitacoraInfo)
                    End If
                End If

            Catch ex As Exception
                ' The message names the line, the group, the RFC and the last tag, followed by the
                ' original message and stack trace. The new exception does not keep the original
                ' one as InnerException.
                Dim msg As String = String.Format("El error fue en la linea " & LineCounter & " del grupo: " & Grupo & " en el RFC " & RFC & " el registro {0}{1} ", Elemento, vbCrLf)
                Throw New Exception(msg & ex.Message & vbCrLf & ex.StackTrace)
            Finally
                If reader IsNot Nothing Then reader.Dispose()
            End Try
            ' Both the normal path and the blank-RFC path return Nothing. Results reach the caller
            ' through the ByRef dataset and through ErroMessage.
            Return Nothing

        End Function

        ''' <summary>
        ''' Guarda la informacion de la tabla de trabajo en la base de datos de acuerdo al tipo del DataTable que recibe como parametro.
        ''' </summary>
        ''' <param name="BookDataSet">DataTable que contiene la informacion que se desea guardar</param>
        Public Sub Save(ByRef BookDataSet As CLS_BookDataset)
            ' Update runs only when the header table has rows. A dataset that is Nothing or empty
            ' is ignored without error.
            If Not (BookDataSet Is Nothing OrElse BookDataSet.HeaderTable.Rows.Count <= 0) Then
                BookDataSet.Update()
            End If
        End Sub

        ''' <summary>
        ''' Rellena las columnas que contienen los datos de la comprobante con la informacion que se obtiene desde el hashtable.
        ''' </summary>
        ''' <param name="Row">Fila (DataRow) que sera cargado con la informacion obtenida del hashtable</param>
        ''' <param name="HashTable">Hashtable que contiene la información que sera vaciada en la fila</param>
        Private Sub FillRow(ByRef Row As DataRow, ByVal HashTable As Hashtable, ByVal CNomina As Integer)
            ' Copies the receipt header values into the row by column name. An absent key yields
            ' Nothing from the Hashtable; the IIf-wrapped columns turn that into DBNull, and the
            ' other columns receive Nothing as is.
            Row("Serie") = HashTable("Serie")
            Row("Sucursal") = IIf(HashTable("Sucursal") Is Nothing, DBNull.Value, HashTable("Sucursal"))

            Row("Moneda") = HashTable("Moneda")
            Row("TipodeCambio") = IIf(HashTable("TipodeCambio") Is Nothing, DBNull.Value, HashTable("TipodeCambio"))

            Row("NoControl") = HashTable("NoControl")
            Row("MetodoPago") = HashTable("MetodoPago")
            Row("CondicionesDePago") = HashTable("CondicionesDePago")
            Row("FormaPago") = HashTable("FormaPago")

            Row("RFC") = HashTable("RFC")

            Row("RazonSocial") = HashTable("RazonSocial")
            Row("Calle") = HashTable("Calle")
            Row("NoExterior") = HashTable("NoExterior")
            Row("NoInterior") = IIf(HashTable("NoInterior") Is Nothing, DBNull.Value, HashTable("NoInterior"))
            Row("Referencia") = IIf(HashTable("Referencia") Is Nothing, DBNull.Value, HashTable("Referencia"))
            Row("Colonia") = HashTable("Colonia")
            Row("Localidad") = IIf(HashTable("Localidad") Is Nothing, DBNull.Value, HashTable("Localidad"))
            Row("Municipio") = HashTable("Municipio")
            Row("Estado") = HashTable("Estado")
            Row("Pais") = HashTable("Pais")
            Row("CodigoPostal") = HashTable("CodigoPostal")
            Row("Email") = IIf(HashTable("Email") Is Nothing, DBNull.Value, HashTable("Email"))

            ' Amounts go through Val, so the IVAImporte text kept by FE, including an empty
            ' string, becomes a Double here.
            Row("Subtotal") = Val(HashTable("Subtotal"))
            Row("IVAImporte") = Val(HashTable("IVAImporte"))


            ' All rows of one import carry the same log id, which ties them to the entry whose
            ' HasError is set afterwards.
            Row("IdBitacora") = CNomina
            Row("Total") = Val(HashTable("Total"))
            Row("ConceptoPago") = HashTable("ConceptoPago")

            Row("TipoNomina") = HashTable("TipoNomina")
            ' GetDate returns DateTime.MinValue for an absent key, so a receipt without a GR line
            ' gets MinValue, not DBNull, in all three payment dates.
            Row("FechaPago") = GetDate(HashTable("FechaPago"))
            Row("FechaInicialPago") = GetDate(HashTable("FechaInicialPago"))
            Row("FechaFinalPago") = GetDate(HashTable("FechaFinalPago"))
            ' NumDiasPagados keeps the text stored by GR: either the original element or 1.
            Row("NumDiasPagados") = HashTable("NumDiasPagados")

            ' The key carries whatever RE last left in it, so a detail line placed before RE would
            ' still hold the @NumEmp placeholder.
            Row("ClaveNomina") = HashTable("ClaveNomina")



            Row("EncExtraNumerico1") = Val(HashTable("EncExtraNumerico1"))
            Row("EncExtraNumerico2") = Val(HashTable("EncExtraNumerico2"))
            Row("EncExtraNumerico3") = Val(HashTable("EncExtraNumerico3"))
            Row("EncExtraNumerico4") = Val(HashTable("EncExtraNumerico4"))
            Row("EncExtraNumerico5") = Val(HashTable("EncExtraNumerico5"))
            Row("EncExtraNumerico6") = Val(HashTable("EncExtraNumerico6"))
            Row("EncExtraNumerico7") = Val(HashTable("EncExtraNumerico7"))
            Row("EncExtraNumerico8") = Val(HashTable("EncExtraNumerico8"))
            Row("EncExtraNumerico9") = Val(HashTable("EncExtraNumerico9"))
            Row("EncExtraNumerico10") = Val(HashTable("EncExtraNumerico10"))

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


            Row("CURP") = HashTable("CURP")
            Row("RegistroPatronal") = HashTable("RegistroPatronal")


            Row("RfcPatronOrigen") = HashTable("RfcPatronOrigen")
            Row("OrigenRecurso") = HashTable("OrigenRecurso")
            Row("MontoRecursoPropio") = IIf(HashTable("MontoRecursoPropio") Is Nothing, DBNull.Value, HashTable("MontoRecursoPropio"))

            Row("CURP") = HashTable("CURP")
            Row("NumSeguridadSocial") = HashTable("NumSeguridadSocial")

            ' The start of employment is converted only when RE supplied it, giving DBNull instead
            ' of MinValue when it is absent.
            Row("FechaInicioRelLaboral") = IIf(Not HashTable("FechaInicioRelLaboral") Is Nothing, GetDate(HashTable("FechaInicioRelLaboral")), DBNull.Value)
            Row("Antiguedad") = HashTable("Antiguedad")
            Row("TipoContrato") = HashTable("TipoContrato")
            Row("Sindicalizado") = IIf(HashTable("Sindicalizado") Is Nothing, DBNull.Value, HashTable("Sindicalizado"))

            Row("TipoJornada") = HashTable("TipoJornada")
            Row("TipoRegimen") = HashTable("TipoRegimen")

            Row("NumEmpleado") = HashTable("NumEmpleado")
            Row("Departamento") = IIf(HashTable("Departamento") Is Nothing, DBNull.Value, HashTable("Departamento"))
            Row("Puesto") = HashTable("Puesto")
            Row("RiesgoPuesto") = HashTable("RiesgoPuesto")
            Row("PeriodicidadPago") = HashTable("PeriodicidadPago")

            Row("Banco") = IIf(HashTable("Banco") Is Nothing, DBNull.Value, HashTable("Banco"))
            Row("CuentaBancaria") = IIf(HashTable("CuentaBancaria") Is Nothing, DBNull.Value, HashTable("CuentaBancaria"))
            Row("CLABE") = IIf(HashTable("CLABE") Is Nothing, DBNull.Value, HashTable("CLABE"))
            Row("SalarioBaseCotApor") = Val(HashTable("SalarioBaseCotApor"))
            Row("SalarioDiarioIntegrado") = Val(HashTable("SalarioDiarioIntegrado"))
            Row("ClaveEntFed") = HashTable("ClaveEntFed")
            Row("SubRFCLabora") = HashTable("SubRFCLabora")
            Row("SubPorcentajeTiempo") = IIf(HashTable("SubPorcentajeTiempo") Is Nothing, DBNull.Value, HashTable("SubPorcentajeTiempo"))
            ' Every row gets the fixed version text 2.
            Row("Version") = "2"
        End Sub

        ''' <summary>
        ''' Rellena las columnas que contienen los datos de la comprobante y manrenimientos con la informacion que se obtiene desde el hashtable.
        ''' </summary>
        ''' <param name="Row">Fila (DataRow) que sera cargado con la informacion obtenida del hashtable</param>
        ''' <param name="HT1">Hashtable que contiene la información principal</param>
        ''' <param name="Hashtable">Hashtable que contiene la información que sera vaciada en la fila</param>
        Private Sub FillRow(ByRef Row As DataRow, ByVal HT1 As Hashtable, ByVal Hashtable As Hashtable, ByVal Cnomina As Int32)
            ' Fills the header columns first through the three-argument overload, then the twenty
            ' detail extras from the per-line table. The numeric extras go through Val, so the raw
            ' text extras stored by DD also end up as Double.
            FillRow(Row, HT1, Cnomina)


            Row("DetExtraNumerico1") = Val(Hashtable("DetExtraNumerico1"))
            Row("DetExtraNumerico2") = Val(Hashtable("DetExtraNumerico2"))
            Row("DetExtraNumerico3") = Val(Hashtable("DetExtraNumerico3"))
            Row("DetExtraNumerico4") = Val(Hashtable("DetExtraNumerico4"))
            Row("DetExtraNumerico5") = Val(Hashtable("DetExtraNumerico5"))
            Row("DetExtraNumerico6") = Val(Hashtable("DetExtraNumerico6"))
            Row("DetExtraNumerico7") = Val(Hashtable("DetExtraNumerico7"))
            Row("DetExtraNumerico8") = Val(Hashtable("DetExtraNumerico8"))
            Row("DetExtraNumerico9") = Val(Hashtable("DetExtraNumerico9"))
            Row("DetExtraNumerico10") = Val(Hashtable("DetExtraNumerico10"))
            Row("DetObservaciones1") = Hashtable("DetObservaciones1")
            Row("DetObservaciones2") = Hashtable("DetObservaciones2")
            Row("DetObservaciones3") = Hashtable("DetObservaciones3")
            Row("DetObservaciones4") = Hashtable("DetObservaciones4")
            Row("DetObservaciones5") = Hashtable("DetObservaciones5")
            Row("DetObservaciones6") = Hashtable("DetObservaciones6")
            Row("DetObservaciones7") = Hashtable("DetObservaciones7")
            Row("DetObservaciones8") = Hashtable("DetObservaciones8")
            Row("DetObservaciones9") = Hashtable("DetObservaciones9")
            Row("DetObservaciones10") = Hashtable("DetObservaciones10")
        End Sub

        ''' <summary>
        ''' Convierte una cadena de texto en una fecha
        ''' </summary>
        ''' <param name="Fecha">Cadena de texto que representa una fecha</param>
        ''' <returns>Fecha en formato DateTime que contiene la fecha representada por la cadena Fecha</returns>
        Private Function GetDate(ByVal Fecha As String) As DateTime
            ' A missing value reaches this function as Nothing and returns DateTime.MinValue. Any
            ' other text must be parseable as a date, or the conversion throws and the import ends
            ' through the Catch.
            If Not String.IsNullOrEmpty(Fecha) Then

                ' CType parses in the current culture, the same culture whose ToString produced
                ' the stored text in GR and RE.
                Dim dt1 As DateTime = CType(Fecha, DateTime)

                Dim dateString() As String

                ' The date is rebuilt from its year, month and day parts, so any time of day is
                ' dropped and the result is at midnight.
                dateString = dt1.ToString("yyyy/MM/dd").Split("/")

                dt1 = New DateTime(dateString(0), dateString(1), dateString(2))

                Return dt1
            Else
                Return DateTime.MinValue
            End If
        End Function

        ''' <summary>
        ''' Indica si la cadena de texto recibida es diferente de vacio
        ''' </summary>
        ''' <param name="value">Valor a ser validado</param>
        ''' <returns>true si el valor de la cadena es diferente de vacio, false caso contrario</returns>
        Private Function IsValid(ByVal value As Object) As Boolean
            ' Callers pass elements of a String.Split result or the text of a Val result, never
            ' Nothing; GetType on Nothing would throw. Other types are turned into text first.
            If value.GetType() <> GetType(String) Then
                value = value.ToString()
            End If

            ' Text made only of whitespace counts as invalid, so a field filled with spaces
            ' behaves like an empty one.
            If Not String.IsNullOrWhiteSpace(value) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Valida y completa los datos conforme a lo requerido.
        ''' </summary>
        ''' <param name="Value">Valor a ser validado</param>
        ''' <param name="FieldName">Nombre del campo</param>
        ''' <param name="Line">Linea procesada, se usa para validaciones dependientes</param>
        ''' <param name="Clave">Valores adicionales para validaciones dependientes</param>
        ''' <returns>Retorna el valor validado y ajustado al formato requerido</returns>
        Private Function ValidateField(ByVal Value As String, ByVal FieldName As String, ByVal Line() As String, Optional ByVal Clave As String = Nothing) As String
            ' Matching uses the trimmed, uppercased FieldName, so call sites may use any casing.
            ' Many branches return the normalized value on success and otherwise fall through to
            ' the final Return Nothing after appending a message. Clave carries another field of
            ' the same receipt or line, such as RegistroPatronal, TipoContrato or the row's type
            ' code.
            Select Case FieldName.Trim.ToUpper()
                Case "BANCO"
                    If Not String.IsNullOrWhiteSpace(Value) Then

                        ' The bank code keeps only its last three characters after zero-padding,
                        ' so 2 becomes 002 and 1234 becomes 234, before the catalog lookup.
                        Value = AjustaCaracteres(Value.Trim(), 3)

                        ' The lookup is created on first use and kept for every later line of this
                        ' instance.
                        If SatBancosBAL Is Nothing Then
                            SatBancosBAL = New CLS_SATBancosBAL()
                        End If

                        If Not SatBancosBAL.ExisteEnCatalogo(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo Banco del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de bancos.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If

                    ElseIf String.IsNullOrEmpty(Value) AndAlso Not (String.IsNullOrEmpty(Line(15)) OrElse Line(15).Length = 10) Then
                        ' A blank bank is flagged only when the untrimmed account element at index
                        ' 15 of the RE line is filled and its length is not 10, so a 10-character
                        ' account may have no bank.
                        ErroMessage = String.Format("{0} (Verificar el campo Banco del NumEmpleado [" & NumEmpleado & "], ha especificado una cuenta bancaria por lo que debe especificar la clave del banco.)" & vbCrLf & " ", ErroMessage)
                    End If

                Case "CLAVEENTFED"
                    If SatEstadosBAL Is Nothing Then
                        SatEstadosBAL = New CLS_SATEstadosBAL()
                    End If

                    ' The state code is looked up exactly as given, with no padding.
                    If Not SatEstadosBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo Estados del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de Estados.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If
                Case "ORIGENRECURSO"
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        If SatOrigenRecursoBAL Is Nothing Then
                            SatOrigenRecursoBAL = New CLS_SATOrigenRecursoBAL()
                        End If

                        If Not SatOrigenRecursoBAL.ExisteEnCatalogo(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo OrigenRecurso del RFC " & RFC & " el valor " & Value & " no existe en el catalogo de OrigenRecurso.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If

                Case "PERIODICIDADPAGO"
                    ' Periodicity is padded to two digits before the lookup, so 4 becomes 04.
                    Value = AjustaCaracteres(Value, 2)

                    If SatPeriodicidadPagoBAL Is Nothing Then
                        SatPeriodicidadPagoBAL = New CLS_SATPeriodicidadPagoBAL()
                    End If

                    If Not SatPeriodicidadPagoBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo PeriodicidadPago del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de PeriodicidadPago.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If

                Case "RIESGOPUESTO"
                    If Not String.IsNullOrWhiteSpace(Value) Then

                        If SatRiesgoPuestoBAL Is Nothing Then
                            SatRiesgoPuestoBAL = New CLS_SATRiesgoPuestoBAL()
                        End If

                        If Not SatRiesgoPuestoBAL.ExisteEnCatalogo(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo RiesgoPuesto del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de RiesgoPuesto.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If

                Case "TIPOCONTRATO"
                    Value = AjustaCaracteres(Value, 2)


                    If SatTipoContratoBAL Is Nothing Then
                        SatTipoContratoBAL = New CLS_SATTipoContratoBAL()
                    End If

                    If Not SatTipoContratoBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoContrato del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoContrato.)" & vbCrLf & " ", ErroMessage)
                    End If

                    ' Clave holds the RegistroPatronal. With a register present, contracts 09, 10
                    ' and 99 are flagged; with none, contracts 01 to 08 are flagged. For example,
                    ' contract 2 is padded to 02 and flagged when EM gave no register.
                    If Not String.IsNullOrWhiteSpace(Clave) Then

                        Select Case Value
                            Case "09", "10", "99"
                                ErroMessage = String.Format("{0} (Verificar el campo RegistroPatronal del NumEmpleado [" & NumEmpleado & "] debe ir vacío si el TipoContrato es 09, 10, 99.)" & vbCrLf & " ", ErroMessage)
                        End Select

                    ElseIf String.IsNullOrWhiteSpace(Clave) Then
                        Select Case Value
                            Case "01", "02", "03", "04", "05", "06", "07", "08"
                                ErroMessage = String.Format("{0} (Verificar el campo RegistroPatronal del NumEmpleado [" & NumEmpleado & "] no debe ir vacío si el TipoContrato es entre 01 y 08.)" & vbCrLf & " ", ErroMessage)

                        End Select
                    End If

                    ' The padded contract is returned whatever the catalog and register checks
                    ' found, so RE stores it in every case.
                    Return Value

                Case "TIPOPERCEPCION"
                    ' Perception types are padded to three digits and returned even when the
                    ' lookup fails, so the row keeps the code next to the message.
                    Value = AjustaCaracteres(Value, 3)

                    If SatTipoPercepcionBAL Is Nothing Then
                        SatTipoPercepcionBAL = New CLS_SATTipoPercepcionBAL()
                    End If

                    If Not SatTipoPercepcionBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoPercepcion_Deduccion del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoPercepcion.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "TIPODEDUCCION"
                    ' Deduction types are padded the same way, but a code not in the catalog
                    ' returns Nothing.
                    Value = AjustaCaracteres(Value, 3)

                    If SatTipoDeduccionBAL Is Nothing Then
                        SatTipoDeduccionBAL = New CLS_SATTipoDeduccionBAL()
                    End If

                    If Not SatTipoDeduccionBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoPercepcion_Deduccion del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoDeduccion.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If

                Case "TIPOHORASEXTRA"
                    ' Overtime types are padded to two digits. A type not in the catalog yields
                    ' Nothing and a message.
                    Value = AjustaCaracteres(Value, 2)

                    If SatTipoHorasExtraBAL Is Nothing Then
                        SatTipoHorasExtraBAL = New CLS_SATTipoHorasBAL()
                    End If

                    If Not SatTipoHorasExtraBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoHorasExtra del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoHorasExtra.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If
                Case "TIPOINCAPACIDADES"
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        Value = AjustaCaracteres(Value, 2)

                        If SatTipoIncapacidadBAL Is Nothing Then
                            SatTipoIncapacidadBAL = New CLS_SATTipoIncapacidadBAL()
                        End If

                        If Not SatTipoIncapacidadBAL.ExisteEnCatalogo(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo TipoIncapacidad del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoIncapacidad.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If

                Case "DIASINCAPACIDAD"

                    ' Blank days are flagged whatever Clave holds. Otherwise CInt runs, and zero
                    ' or fewer days are flagged only when Clave, padded to three digits, is 014.
                    ' For example, days 0 with type 14 pads to 014 and is flagged, days 0 with 001
                    ' passes, and days 3 passes.
                    If Not (Not String.IsNullOrWhiteSpace(Value) AndAlso (CInt(Value) > 0 OrElse AjustaCaracteres(Clave, 3) <> "014")) Then
                        ErroMessage = String.Format("{0} (Verificar el campo DiasIncapacidad del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " debe ser mayor a 0 cuando TipoPercepcion_Deduccion sea 014.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "DESCUENTOINCAPACIDAD"

                    ' The discount follows the same rule: a blank value is flagged, and zero or
                    ' less is flagged only when the padded type is 014.
                    If Not (Not String.IsNullOrWhiteSpace(Value) AndAlso (CInt(Value) > 0 OrElse AjustaCaracteres(Clave, 3) <> "014")) Then
                        ErroMessage = String.Format("{0} (Verificar el campo DescuentoIncapacidad del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no deber ir vacío cuando TipoPercepcion_Deduccion sea 014.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "TIPOINCAPACIDAD"

                    ' The type is flagged only when it is blank and the padded dependent type is
                    ' 014. The value is returned as passed, without padding.
                    If Not (Not String.IsNullOrWhiteSpace(Value) OrElse AjustaCaracteres(Clave, 3) <> "014") Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoIncapacidad del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no deber ir vacío cuando TipoPercepcion_Deduccion sea 014.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "TIPOJORNADA"
                    If Not String.IsNullOrWhiteSpace(Value) Then

                        ' Work-day types are padded to two digits only when present. A blank type
                        ' returns Nothing with no message.
                        Value = AjustaCaracteres(Value, 2)

                        If SatTipoJornadaBAL Is Nothing Then
                            SatTipoJornadaBAL = New CLS_SATTipoJornadaBAL()
                        End If

                        If Not SatTipoJornadaBAL.ExisteEnCatalogo(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo TipoJornada del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoJornada.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If


                Case "TIPONOMINA"
                    If SatTipoNominaBAL Is Nothing Then
                        SatTipoNominaBAL = New CLS_SATTipoNominaBAL()
                    End If

                    ' The payroll type is looked up exactly as given, with no padding.
                    If Not SatTipoNominaBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoNomina del RFC " & RFC & " el valor " & Value & " no existe en el catalogo de TipoNomina.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If


                Case "TIPOOTROPAGO"
                    ' AndAlso makes CInt run only on nonblank text. Text that CInt cannot convert
                    ' throws InvalidCastException and ends the import through the Catch. Zero or
                    ' negative types return Nothing with no message.
                    If Not String.IsNullOrWhiteSpace(Value) AndAlso CInt(Value) > 0 Then

                        Value = AjustaCaracteres(Value, 3)

                        If SatTipoOtroPagoBAL Is Nothing Then
                            SatTipoOtroPagoBAL = New CLS_SATTipoOtroPagoBAL()
                        End If

                        If Not SatTipoOtroPagoBAL.ExisteEnCatalogo(Value) Then
                            ErroMessage = String.Format("{0} (Verificar el campo TipoOtroPago del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoOtroPago.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If
                Case "OTROPAGOCLAVE"

                    ' A blank key passes. Otherwise its length must be 3 to 15 characters, so AB
                    ' is flagged and ABC passes. The value is returned either way.
                    If Not (String.IsNullOrWhiteSpace(Value) OrElse (Value.Length >= 3 AndAlso Value.Length <= 15)) Then
                        ErroMessage = String.Format("{0} (Verificar el campo OtroPagoClave del RFC " & RFC & " el valor " & Value & " debe tener una longitud entre 3 y 15 caracteres.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "OTROPAGOCONCEPTO"


                    ' The concept is required only when the dependent TipoOtroPago is present and
                    ' Val reads it as above zero. With no type, a blank concept passes.
                    If Not (Not String.IsNullOrWhiteSpace(Value) OrElse (String.IsNullOrWhiteSpace(Clave) OrElse Val(Clave.ToString().Trim()) <= 0)) Then
                        ErroMessage = String.Format("{0} (Verificar el campo OtroPagoConcepto del NumEmpleado [" & NumEmpleado & "] no debe ir vacío.)" & vbCrLf & " ", ErroMessage)
                    End If
                    Return Value

                Case "OTROPAGOIMPORTE"


                    ' AndAlso binds tighter than OrElse, so a blank or non-positive amount is
                    ' flagged only when a TipoOtroPago was given. CInt rounds decimals, so an
                    ' amount of 0.4 counts as 0 and is flagged.
                    If Not (Not String.IsNullOrWhiteSpace(Value) AndAlso CInt(Value) > 0 OrElse String.IsNullOrWhiteSpace(Clave)) Then
                        ErroMessage = String.Format("{0} (Verificar el campo OtroPagoImporte del NumEmpleado [" & NumEmpleado & "] no debe ir vacío.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "OTROPAGOSUBSIDIOCAUSADO"


                    ' With type 002, a zero subsidy is flagged; with any other type, a positive
                    ' subsidy is flagged. For example, subsidy 5 with type 001 gives the second
                    ' message, and subsidy 0 with type 002 gives the first. A blank subsidy
                    ' passes.
                    If Not String.IsNullOrWhiteSpace(Value) AndAlso CInt(Value) = 0 AndAlso Clave = "002" Then
                        ErroMessage = String.Format("{0} (Verificar el campo OtroPagoSubsidioCausado del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " debe ser mayor a 0.00 cuando TipoOtroPago sea 002.)" & vbCrLf & " ", ErroMessage)
                    ElseIf Not (String.IsNullOrWhiteSpace(Value) OrElse CInt(Value) <= 0 OrElse Clave = "002") Then
                        ErroMessage = String.Format("{0} (Verificar el campo OtroPagoSubsidioCausado del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " debe ser 0.00 cuando TipoOtroPago sea diferente de 002.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "COMPENSACIONSALDOAFAVOR"

                    ' The compensation balance, and the year below, are flagged only when zero
                    ' under type 004. Blank values pass.
                    If Not String.IsNullOrWhiteSpace(Value) AndAlso CInt(Value) = 0 AndAlso Clave = "004" Then
                        ErroMessage = String.Format("{0} (Verificar el campo CompensacionSaldoAFavor del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " debe ser mayor a 0.00 cuando TipoOtroPago sea 004.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "COMPENSACIONANIO"

                    If Not String.IsNullOrWhiteSpace(Value) AndAlso CInt(Value) = 0 AndAlso Clave = "004" Then
                        ErroMessage = String.Format("{0} (Verificar el campo CompensacionAnio del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " debe ser mayor a 0.00 cuando TipoOtroPago sea 004.)" & vbCrLf & " ", ErroMessage)
                    End If

                    Return Value

                Case "TIPOREGIMEN"

                    ' The regime is padded to two digits and, if the catalog has it, cross-checked
                    ' with the padded TipoContrato in Clave. Regimes 02 to 04 are flagged with
                    ' contract 09, 10 or 99, and regimes 05 to 11 and 99 with contracts 01 to 08.
                    ' For example, regime 2 with contract 10 is flagged. The padded regime is
                    ' returned either way.
                    Value = AjustaCaracteres(Value, 2)

                    If SatTipoRegimenBAL Is Nothing Then
                        SatTipoRegimenBAL = New CLS_SATTipoRegimenBAL()
                    End If

                    If Not SatTipoRegimenBAL.ExisteEnCatalogo(Value) Then
                        ErroMessage = String.Format("{0} (Verificar el campo TipoRegimen del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " no existe en el catalogo de TipoRegimen.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Select Case Value
                            Case "02", "03", "04"
                                Select Case AjustaCaracteres(Clave, 2)
                                    Case "09", "10", "99"
                                        ErroMessage = String.Format("{0} (Verificar el campo TipoRegimen del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " sólo es válido si TipoContrato tiene un valor entre 01 y 08.)" & vbCrLf & " ", ErroMessage)
                                End Select
                            Case "05", "06", "07", "08", "09", "10", "11", "99"
                                Select Case AjustaCaracteres(Clave, 2)
                                    Case "01", "02", "03", "04", "05", "06", "07", "08"
                                        ErroMessage = String.Format("{0} (Verificar el campo TipoRegimen del NumEmpleado [" & NumEmpleado & "] el valor " & Value & " sólo es válido si TipoContrato tiene un valor entre 09 y 99.)" & vbCrLf & " ", ErroMessage)
                                End Select
                        End Select
                    End If

                    Return Value

                Case "CUENTABANCARIA"
                    If Not String.IsNullOrWhiteSpace(Value) Then

                        ' Short accounts are zero-padded to 11 characters, so 12345 becomes
                        ' 00000012345.
                        If Value.Length < 10 Then

                            Value = AjustaCaracteres(Value, 11)

                            Return Value

                        ElseIf Value.Length = 10 OrElse Value.Length = 11 OrElse Value.Length = 15 OrElse Value.Length = 16 OrElse Value.Length = 18 Then

                            Return Value

                        Else
                            ErroMessage = String.Format("{0} (Verificar el campo CuentaBancaria del NumEmpleado [" & NumEmpleado & "] la longitud del valor " & Value & " debe ser de 11, 15, 16 o 18 digitos.)" & vbCrLf & " ", ErroMessage)
                        End If

                    End If

                    If Value.ToString().Trim().Length = 18 Then
                        Dim Clase As New CLS_Banco()
                        If Not Clase.EsDigitoVerificadorClabeCorrecto(Value.ToString.Trim().ToCharArray) Then
                            ErroMessage = "Verificar el campo CuentaBancaria del NumEmpleado [" & NumEmpleado & "] el dígito de control de la CLABE es incorrecto. "
                        End If
                    End If

                Case "CLABE"

                    If Not String.IsNullOrWhiteSpace(Value) Then
                        If Not Value.Length = 18 Then
                            ErroMessage = String.Format("{0} (Verificar el campo CLABE del NumEmpleado [" & NumEmpleado & "] la longitud del valor " & Value & " Debe ser de 18 digitos.)" & vbCrLf & " ", ErroMessage)
                        Else
                            Return Value
                        End If
                    End If

                Case "CLAVE"

                    ' Codes are left-padded to three characters without cutting longer ones.
                    Value = FillValues(Value)
                    Return Value

                Case "CURP"

                    ' The length must be exactly 18. Otherwise a message is appended and Nothing
                    ' is returned.
                    If Not Value.Length = 18 Then
                        ErroMessage = String.Format("{0} (Verificar el campo Curp del NumEmpleado [" & NumEmpleado & "] la longitud del valor " & Value & " Debe ser de 18 digitos.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If

                Case "RFC"

                    ' The length must be exactly 13. Otherwise a message is appended and Nothing
                    ' is returned.
                    If Not Value.Length = 13 Then
                        ErroMessage = String.Format("{0} (Verificar el campo RFC del NumEmpleado [" & NumEmpleado & "] la longitud del valor " & Value & " Debe ser de 13 digitos.)" & vbCrLf & " ", ErroMessage)
                    Else
                        Return Value
                    End If
            End Select

            ' Reached by every branch that logged a problem without returning, by optional values
            ' left blank, and by any FieldName with no matching case. All of these give Nothing.
            Return Nothing
        End Function

        Private Function FillValues(ByVal Value As String) As String
            ' Left-pads with zeros up to three characters and, unlike AjustaCaracteres, never
            ' shortens the value. A blank value becomes 000, and 12 becomes 012.
            Dim NValue As String = String.Empty

            NValue = Value.Trim()

            If NValue.Length < 3 Then
                Do While NValue.Length < 3
                    NValue = String.Format("0{0}", NValue)
                Loop
            End If

            Return NValue
        End Function


        ''' <summary>
        ''' Valida que cada grupo tenga la longitud correspondiente
        ''' </summary>
        ''' <param name="Split">Valor a ser validado</param>
        ''' <param name="Grupo">Numero de grupo</param>
        ''' <param name="LineCounter">Contador para control de la linea procesada, usado solo para informar el error</param>
        ''' <returns>true si las validaciones son correctas y false caso contrario</returns>
        Private Function Validatelength(ByVal Split() As String, ByVal Grupo As Integer, ByVal LineCounter As Integer) As Boolean
            Try
                ' The counts include the tag element, so FE's 25 means the tag plus 24 fields.
                ' Each listed tag either returns True or throws with the line and group in its
                ' message, and ImportDocument's Catch then ends the import. Tags not listed fall
                ' through and return False.
                Dim sp1 As String = Split(0).ToString().ToUpper()

                Select Case sp1
                    Case "FE"
                        If Split.Length = 25 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": la longitud del apartado FE en el grupo " & Grupo & " debe ser de 24 posiciones. Favor de verificarlo.")
                        End If

                    Case "FD"
                        If Split.Length = 2 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado FD en el grupo " & Grupo & " debe ser de 1 posicion. Favor de verificarlo")
                        End If

                    Case "GR"
                        If Split.Length = 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado GR en el grupo " & Grupo & " debe ser de 5 posiciones. Favor de verificarlos. ")
                        End If

                    Case "DE"
                        If Split.Length = 21 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DE en el grupo " & Grupo & " debe ser de 20 posiciones. Favor de verificarlos. ")
                        End If

                    Case "EM"
                        If Split.Length = 6 Then
                            Return True
                        Else
                            Throw New Exception("La longitud del apartado EM en el grupo " & Grupo & " debe ser de mínimo 2 posiciones. Favor de verificarlos. ")
                        End If

                    Case "RE"
                        If Split.Length = 21 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado RE en el grupo " & Grupo & " debe ser de 20 posiciones. Favor de verificarlos. ")
                        End If

                    Case "DP"
                        ' DP passes only with exactly 9 or 28 elements.
                        If Split.Length = 9 Or Split.Length = 28 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DP en el grupo " & Grupo & " debe ser mínimo 8 posiciones. Favor de verificarlos. ")
                        End If

                    Case "DH"
                        ' Any length of 5 or more passes. The reads in ImportDocument then decide
                        ' which indices must exist.
                        If Split.Length >= 5 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DH en el grupo " & Grupo & " debe ser de 9 posiciones. Favor de verificarlos. ")
                        End If


                    Case "DJ"
                        If Split.Length = 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DJ en el grupo " & Grupo & " debe ser de 5 posiciones. Favor de verificarlos. ")
                        End If

                    Case "DS"
                        ' Any length of 13 or more passes, which already covers 33, and so does
                        ' the short 6-element form.
                        If Split.Length >= 13 OrElse Split.Length = 33 OrElse Split.Length = 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DS en el grupo " & Grupo & " debe ser de mínimo 12 posiciones. Favor de verificarlos. ")
                        End If

                    Case "DD"
                        ' Any length of 5 or more passes, which already covers 25.
                        If Split.Length >= 5 OrElse Split.Length = 25 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DD en el grupo " & Grupo & " debe ser de mínimo 4 posiciones. Favor de verificarlos. ")
                        End If
                    Case "DO"
                        If Split.Length = 9 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DO en el grupo " & Grupo & " debe ser de 8 posiciones. Favor de verificarlos. ")
                        End If

                    Case "DI"
                        ' DI passes only with exactly 31, 11 or 5 elements.
                        If Split.Length = 31 OrElse Split.Length = 11 OrElse Split.Length = 5 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DI en el grupo " & Grupo & " debe ser mímino 11 posiciones. Favor de verificarlos. ")
                        End If

                End Select

            Catch ex As Exception
                Throw ex
            End Try
            Return False
        End Function

        Public Function AjustaCaracteres(ByVal Cadena As String, ByVal NumeroDeCaracteres As Integer) As String
            ' Fixes a code to exactly NumeroDeCaracteres characters: shorter text is left-padded
            ' with zeros, longer text keeps its rightmost characters. With 3, 7 gives 007 and 1234
            ' gives 234. Nothing, empty text or a width of zero or less returns the input
            ' unchanged.
            Dim CadenaAjustada As String = Cadena

            If Not String.IsNullOrEmpty(Cadena) AndAlso NumeroDeCaracteres > 0 Then

                If Cadena.Length < NumeroDeCaracteres Then

                    CadenaAjustada = New String("0", NumeroDeCaracteres - Cadena.Length) & Cadena

                Else
                    ' Text already at the exact width passes through whole, since Substring starts
                    ' at index 0.
                    CadenaAjustada = Cadena.Substring(Cadena.Length - NumeroDeCaracteres)
                End If

            End If

            Return CadenaAjustada
        End Function
    End Class

End Namespace
