' Reads a pipe-delimited payroll text file line by line and turns it into rows of an eBook
' dataset's HeaderTable, one row per DP, DD, DI or DH record. Lines form groups: an FE record
' opens a group and, with FD, GT and DE records, fills a shared Hashtable of header values. Each
' detail record copies that Hashtable, plus a second per-row Hashtable for DP and DD, into a new
' row through FillRow, and an FR record clears both tables so the next group can start. Field
' values go through IsValid, ValidateField and FillValues, which add Spanish messages to
' ErroMessage without stopping, while wrong field counts found by Validatelength throw and abort
' the import. When rows exist, ImportDocument saves them through CLS_BitacoraBAL under a log id
' reserved before parsing, then sets HasError on that log entry if any message was collected.
Imports System.IO
Imports System.Linq
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.UserInterface
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.Commons
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports System.Text
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.CatalogosNomina
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer

Namespace Interfaces
    ''' <summary>
    ''' One instance carries state across its methods: ErroMessage gathers validation messages from
    ''' every helper, and RFC keeps the current group's issuer so that messages and the payroll key
    ''' can name it. Neither is reset at the start of ImportDocument, so a reused instance keeps
    ''' earlier messages, and those also mark the next log entry with HasError.
    ''' </summary>
    Public Class CLS_InterfaceTxt_1
        ''' <summary>
        ''' Grows only by concatenation. The field checks in ImportDocument and ValidateField each
        ''' add a parenthesised message ending in a line break, and nothing in this class shortens
        ''' it.
        ''' </summary>
        Public Property ErroMessage As String = String.Empty
        ''' <summary>
        ''' Set from field 9 of each FE line before that line's other checks, so every message in
        ''' the group names it. FR does not clear it, so records after an FR but before the next FE
        ''' still report the previous group's RFC.
        ''' </summary>
        Private RFC As String = String.Empty
        ''' <summary>
        ''' The file-name part of txtPath: everything after the last backslash. A path with no
        ''' backslash is kept whole.
        ''' </summary>
        Private NameFile As String = String.Empty
        ''' <summary>
        ''' Cleared on every FR record. The payroll key used for rows is built in the GT branch and
        ''' stored in the header Hashtable, not in this field.
        ''' </summary>
        Private ClaveNomina As String = String.Empty
        ''' <summary>
        ''' Replaces the caller's BookDataSet reference with a new dataset once the file has opened,
        ''' so whatever it held is lost even if parsing later throws. Results come back through that
        ''' dataset's HeaderTable and through ErroMessage, and the String return is Nothing on both
        ''' paths that return. Wrong field counts, failed numeric conversions in ValidateField and
        ''' duplicate header keys all surface as one wrapped Exception that carries the line count,
        ''' group, RFC and record tag.
        ''' </summary>
        Public Function ImportDocument(txtPath As String, ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset) As String

            ' Counts FE records only, so groups are numbered from 1 and detail lines before the
            ' first FE report group 0. It appears in every message and in the wrapped exception.
            Dim GroupCounter As Integer = 0
            Dim RecordName As String = String.Empty
            ' A 1-based count of the lines read so far. When an exception occurs, it includes the
            ' line being processed.
            Dim lineCounter As Integer = 0
            Dim streamReader As StreamReader = Nothing

            Try
                ' Opened with the platform default encoding, with no detection step. The Finally
                ' block disposes the reader. If opening fails, the exception comes before the next
                ' line, so the caller's BookDataSet reference is left unchanged.
                streamReader = New StreamReader(txtPath, System.Text.Encoding.Default)
                BookDataSet = New eBook.BusinessLayer.CLS_BookDataset("eRecibos", "1>2")
                Me.NameFile = txtPath.Split("\").Last

                ' A placeholder. Each row-producing record replaces it with a fresh NewRow, and
                ' only those replacement rows are added to the table.
                Dim row As DataRow = BookDataSet.HeaderTable.NewRow()
                ' Header values for the current group. FE, FD, GT and DE fill it, and every row
                ' produced until the next FR reads it. Hashtable.Add throws on a key that is
                ' already present, so a second FE, FD, GT or DE in one group without an FR in
                ' between aborts the import through the catch below.
                Dim HashTable As New Hashtable
                ' Per-row extras from a single DP or DD line. It is replaced after each such row
                ' so the values of one detail line never reach the next.
                Dim HashTable2 As New Hashtable

                Dim CLogNominasBAL As New BusinessLayer.CLS_BitacoraBAL
                ' Reserved before any line is read. Every row gets this id as IdBitacora, and
                ' after saving it is used to fetch the log entry whose HasError flag is set.
                Dim CursorNomina As Integer = CLogNominasBAL.GetNextIdBitacora()

                ' Peek returns -1 at end of stream, so the loop reads up to and including a last
                ' line that has no line break.
                While streamReader.Peek() >= 0

                    Dim line As String = String.Empty
                    Dim Split() As String = {Nothing}

                    line = streamReader.ReadLine()
                    ' Each line is cleaned with this character-class pattern before it is split.
                    ' The pipe used as the field separator is among the pattern's characters.
                    line = CLS_RegEx.CleanDiacritics(line, "[&^_@|a-zA-Z0-9 ,./-]")
                    lineCounter += 1
                    Split = line.Split("|")
                    ' DP and DD lines may leave out trailing optional columns. A line with 6 to 25
                    ' fields is padded with empty strings to exactly 26, so indexes up to 25 in
                    ' those branches stay in range. For example, a DP line with 6 fields gets 20
                    ' empty strings appended. Lines with fewer than 6 fields stay short, and
                    ' Validatelength then throws for them.
                    If (Split(0) = "DP" OrElse Split(0) = "DD") AndAlso Split.Length >= 6 AndAlso Split.Length < 26 Then
                        Split = Split.Concat(Enumerable.Repeat(String.Empty, 26 - Split.Length)).ToArray()
                    End If

                    Dim Operacion As String = Split(0)
                    ' Tags are compared case-sensitively here. Any tag not listed, blank lines
                    ' included, is skipped with no message.
                    Select Case Operacion

                        Case "FE"

                            GroupCounter += 1
                            RecordName = Split(0)

                            ' Validatelength either returns True or throws. FE lines must have
                            ' exactly 25 fields: the tag plus 24 values.
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            If validate Then

                                Me.RFC = Split(9).Trim()

                                ' A blank RFC stops the whole import before anything is saved,
                                ' including rows already built for earlier groups. The caller gets
                                ' Nothing back, with this message added to ErroMessage.
                                If String.IsNullOrWhiteSpace(Me.RFC) Then
                                    Me.ErroMessage &= "El bloque FE no contiene RFC." & vbCrLf
                                    Return Nothing
                                End If

                                ' Serie is optional. When it is blank no key is added, and FillRow
                                ' then reads Nothing for it from the Hashtable indexer.
                                If Me.IsValid(Split(1)) Then HashTable.Add("Serie", Split(1).Trim())

                                ' Sucursal is added even when blank. So a repeated FE in the same
                                ' group collides on a key here at the latest, even when Serie was
                                ' blank.
                                HashTable.Add("Sucursal", Split(2).Trim())

                                If Me.IsValid(Split(3)) Then
                                    HashTable.Add("Moneda", Split(3).Trim())
                                Else
                                    ' A missing mandatory field does not stop parsing. The message
                                    ' is added and the key is left out, so the group's rows are
                                    ' still built and that column gets Nothing from the table.
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Moneda del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                ' A blank exchange rate defaults to 1. The stored value is either
                                ' the Integer 1 or the trimmed string, and FillRow copies it
                                ' without conversion.
                                HashTable.Add("TipodeCambio", IIf(String.IsNullOrWhiteSpace(Split(4)), 1, Split(4).Trim()))

                                If Me.IsValid(Split(5)) Then
                                    HashTable.Add("NoControl", Split(5).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo No control del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(6)) Then
                                    HashTable.Add("MetodoPago", Split(6).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Metodo de pago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(7)) Then
                                    HashTable.Add("CondicionesDePago", Split(7).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Condiciones de pago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(8)) Then
                                    HashTable.Add("FormaPago", Split(8).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Forma de Pago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                ' ValidateField returns Nothing and adds a message when the
                                ' trimmed RFC is not exactly 13 characters, for example a
                                ' 12-character value. Me.RFC keeps the raw trimmed value for
                                ' messages and for the payroll key.
                                HashTable.Add("RFC", Me.ValidateField(Split(9).Trim(), "RFC"))

                                If Me.IsValid(Split(10)) Then
                                    HashTable.Add("RazonSocial", Split(10).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Razon Social del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(11)) Then
                                    HashTable.Add("Calle", Split(11).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Calle del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                ' NoExterior and Municipio are optional. When they are blank no
                                ' key is added and no message is written.
                                If Me.IsValid(Split(12)) Then
                                    HashTable.Add("NoExterior", Split(12).Trim())
                                End If

                                ' A blank NoInterior is stored as DBNull, while blank Referencia,
                                ' Localidad and Email are stored as empty strings. FillRow copies
                                ' each value as it is.
                                HashTable.Add("NoInterior", IIf(String.IsNullOrWhiteSpace(Split(13)), System.DBNull.Value, Split(13).Trim()))
                                HashTable.Add("Referencia", IIf(String.IsNullOrWhiteSpace(Split(14)), String.Empty, Split(14).Trim()))

                                If Me.IsValid(Split(15)) Then
                                    HashTable.Add("Colonia", Split(15).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Colonia del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                HashTable.Add("Localidad", IIf(String.IsNullOrWhiteSpace(Split(16)), String.Empty, Split(16).Trim()))

                                If Me.IsValid(Split(17)) Then
                                    HashTable.Add("Municipio", Split(17).Trim())
                                End If

                                If Me.IsValid(Split(18)) Then
                                    HashTable.Add("Estado", Split(18).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Estado del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(19)) Then
                                    HashTable.Add("Pais", Split(19).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Pais del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(20)) Then
                                    HashTable.Add("CodigoPostal", Split(20).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Codigo postal del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                HashTable.Add("Email", IIf(String.IsNullOrWhiteSpace(Split(21)), String.Empty, Split(21).Trim()))

                                If Me.IsValid(Split(22)) Then
                                    ' Subtotal and Total are converted with Val here, which keeps
                                    ' the leading numeric part: "1500.75" gives 1500.75 and
                                    ' "12abc" gives 12. IVAImporte stays a string until FillRow
                                    ' applies Val to all three.
                                    HashTable.Add("Subtotal", Val(Split(22)))
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Subtotal del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(23)) Then
                                    HashTable.Add("IVAImporte", Split(23).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo IvaImporte del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(24)) Then
                                    HashTable.Add("Total", Val(Split(24)))
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Total del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If
                            End If


                        Case "FD"

                            RecordName = Split(0)
                            ' FD lines must have exactly 2 fields, and only the payment concept is
                            ' read.
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            If validate Then
                                If Me.IsValid(Split(1)) Then
                                    HashTable.Add("ConceptoPago", Split(1).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo ConceptoPago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If
                            End If


                        Case "GT"

                            RecordName = Split(0)
                            ' GT lines must have exactly 22 fields: the tag plus 21 values.
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            If validate Then

                                If Me.IsValid(Split(1)) Then
                                    HashTable.Add("RegistroPatronal", Split(1).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Registro patronal del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(2)) Then
                                    HashTable.Add("NumEmpleado", Split(2).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo NumEmpleado del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(3)) Then
                                    HashTable.Add("CURP", Split(3).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Curp del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(4)) Then
                                    ' The regime code must pass CInt, so non-numeric text throws
                                    ' InvalidCastException and ends the import through the outer
                                    ' catch. A code found in the catalogue is zero-padded to 3
                                    ' characters, so 2 becomes 002.
                                    HashTable.Add("TipoRegimen", Me.ValidateField(Split(4).Trim(), "TipoRegimen"))
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo TipoRegimen del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(5)) Then
                                    HashTable.Add("NumSeguridadSocial", Split(5).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo NumSeguridadSocial del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(6)) Then
                                    ' Dates are parsed with CLS_DateTime.ParseExact and kept as
                                    ' the ToString text of the Date. FillRow turns that text back
                                    ' into Date values through GetDate.
                                    HashTable.Add("FechaPago", CLS_DateTime.ParseExact(Split(6)).ToString())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo FechaPago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(7)) Then
                                    HashTable.Add("FechaInicialPago", CLS_DateTime.ParseExact(Split(7)).ToString())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo FechaInicialPago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(8)) Then
                                    HashTable.Add("FechaFinalPago", CLS_DateTime.ParseExact(Split(8)).ToString())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo Fecha final pago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                If Me.IsValid(Split(9)) Then
                                    ' Stored untrimmed and unconverted.
                                    HashTable.Add("NumDiasPagados", Split(9))
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo NumDiasPagados del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                ' Departamento, Antiguedad, Puesto, TipoContrato, TipoJornada,
                                ' SalarioBaseCotApor and SalarioDiarioIntegrado have no mandatory
                                ' check. A blank value is stored as an empty string.
                                HashTable.Add("Departamento", Split(10).Trim())
                                ' CLABE keeps an 18-character value and becomes Nothing otherwise,
                                ' with a message only when it was not blank. Banco is zero-padded
                                ' to 3 characters and must exist in the bank catalogue.
                                HashTable.Add("CLABE", Me.ValidateField(Split(11).Trim(), "CLABE"))
                                HashTable.Add("Banco", Me.ValidateField(Split(12).Trim(), "Banco"))

                                If Me.IsValid(Split(13)) Then
                                    ' FechaInicioRelLaboral is optional. Unlike the other GT
                                    ' dates, it is stored as the parsed Date itself. When it is
                                    ' absent, FillRow writes DBNull.
                                    HashTable.Add("FechaInicioRelLaboral", CLS_DateTime.ParseExact(Split(13).ToString()))
                                End If

                                HashTable.Add("Antiguedad", Split(14).Trim())
                                HashTable.Add("Puesto", Split(15).Trim())
                                HashTable.Add("TipoContrato", Split(16).Trim())
                                HashTable.Add("TipoJornada", Split(17).Trim())

                                If Me.IsValid(Split(18)) Then
                                    HashTable.Add("PeriodicidadPago", Split(18).Trim())
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo PeriodicidadPago del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                HashTable.Add("SalarioBaseCotApor", Split(19).Trim())
                                ' Passed untrimmed. A non-blank value must convert with CInt and
                                ' exist in the catalogue, and is then padded to 3 characters. A
                                ' blank value gives Nothing with no message.
                                HashTable.Add("RiesgoPuesto", Me.ValidateField(Split(20), "RiesgoPuesto"))
                                HashTable.Add("SalarioDiarioIntegrado", Split(21).Trim())

                                If Me.IsValid(Split(2)) AndAlso Me.IsValid(Split(7)) AndAlso Me.IsValid(Split(8)) Then
                                    ' The payroll key is the issuer RFC, the raw employee number
                                    ' and the start and end dates as yyyyMMdd. For a 13-character
                                    ' RFC and employee "125" that gives 13 + 3 + 8 + 8 = 32
                                    ' characters. These dates are parsed with
                                    ' CLS_DateTime.ParseExact as above. The
                                    ' key is added only when the employee number and both dates
                                    ' are present; otherwise the row's ClaveNomina is left unset.
                                    HashTable.Add("ClaveNomina", String.Format("{0}{1}{2}{3}", Me.RFC, Split(2), CLS_DateTime.ParseExact(Split(7)).ToString("yyyyMMdd"), CLS_DateTime.ParseExact(Split(8)).ToString("yyyyMMdd")))
                                End If

                            End If

                        Case "DE"

                            RecordName = Split(0)
                            ' DE passes Validatelength without a count check, but the branch still
                            ' reads indexes 1 to 20. A line with fewer than 21 fields raises
                            ' IndexOutOfRangeException, which the outer catch reports with its
                            ' line number.
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            If validate Then

                                If Me.IsValid(Split(1)) Then
                                    ' Fields 1 to 10 become optional numeric extras through Val,
                                    ' and fields 11 to 20 become optional remarks kept untrimmed.
                                    ' A blank field adds no key, so FillRow reads Nothing for it.
                                    HashTable.Add("EncExtraNumerico1", Val(Split(1)))
                                End If

                                If Me.IsValid(Split(2)) Then
                                    HashTable.Add("EncExtraNumerico2", Val(Split(2)))
                                End If

                                If Me.IsValid(Split(3)) Then
                                    HashTable.Add("EncExtraNumerico3", Val(Split(3)))
                                End If

                                If Me.IsValid(Split(4)) Then
                                    HashTable.Add("EncExtraNumerico4", Val(Split(4)))
                                End If

                                If Me.IsValid(Split(5)) Then
                                    HashTable.Add("EncExtraNumerico5", Val(Split(5)))
                                End If

                                If Me.IsValid(Split(6)) Then
                                    HashTable.Add("EncExtraNumerico6", Val(Split(6)))
                                End If

                                If Me.IsValid(Split(7)) Then
                                    HashTable.Add("EncExtraNumerico7", Val(Split(7)))
                                End If

                                If Me.IsValid(Split(8)) Then
                                    HashTable.Add("EncExtraNumerico8", Val(Split(8)))
                                End If

                                If Me.IsValid(Split(9)) Then
                                    HashTable.Add("EncExtraNumerico9", Val(Split(9)))
                                End If

                                If Me.IsValid(Split(10)) Then
                                    HashTable.Add("EncExtraNumerico10", Val(Split(10)))
                                End If

                                If Me.IsValid(Split(11)) Then
                                    HashTable.Add("EncObservaciones1", Split(11))
                                End If

                                If Me.IsValid(Split(12)) Then
                                    HashTable.Add("EncObservaciones2", Split(12))
                                End If

                                If Me.IsValid(Split(13)) Then
                                    HashTable.Add("EncObservaciones3", Split(13))
                                End If

                                If Me.IsValid(Split(14)) Then
                                    HashTable.Add("EncObservaciones4", Split(14))
                                End If

                                If Me.IsValid(Split(15)) Then
                                    HashTable.Add("EncObservaciones5", Split(15))
                                End If

                                If Me.IsValid(Split(16)) Then
                                    HashTable.Add("EncObservaciones6", Split(16))
                                End If

                                If Me.IsValid(Split(17)) Then
                                    HashTable.Add("EncObservaciones7", Split(17))
                                End If

                                If Me.IsValid(Split(18)) Then
                                    HashTable.Add("EncObservaciones8", Split(18))
                                End If

                                If Me.IsValid(Split(19)) Then
                                    HashTable.Add("EncObservaciones9", Split(19))
                                End If

                                If Me.IsValid(Split(20)) Then
                                    HashTable.Add("EncObservaciones10", Split(20))
                                End If

                            End If

                        Case "DP"

                            RecordName = Split(0)
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            ' DP has already been padded to 26 fields, so this check passes for
                            ' any line that has at least 6 fields.
                            If validate Then

                                ' A fresh row for each DP line. It is attached to the table only
                                ' at the end of this branch, after all its columns are set.
                                row = BookDataSet.HeaderTable.NewRow()

                                If Me.IsValid(Split(6)) Then
                                    ' Fields 6 to 15 become DetExtraNumerico1 to 10 through Val,
                                    ' and fields 16 to 25 become DetObservaciones1 to 10. The
                                    ' padding done earlier keeps these indexes in range, and a
                                    ' blank field adds no key.
                                    HashTable2.Add("DetExtraNumerico1", Val(Split(6)))
                                End If

                                If Me.IsValid(Split(7)) Then
                                    HashTable2.Add("DetExtraNumerico2", Val(Split(7)))
                                End If

                                If Me.IsValid(Split(8)) Then
                                    HashTable2.Add("DetExtraNumerico3", Val(Split(8)))
                                End If

                                If Me.IsValid(Split(9)) Then
                                    HashTable2.Add("DetExtraNumerico4", Val(Split(9)))
                                End If

                                If Me.IsValid(Split(10)) Then
                                    HashTable2.Add("DetExtraNumerico5", Val(Split(10)))
                                End If

                                If Me.IsValid(Split(11)) Then
                                    HashTable2.Add("DetExtraNumerico6", Val(Split(11)))
                                End If

                                If Me.IsValid(Split(12)) Then
                                    HashTable2.Add("DetExtraNumerico7", Val(Split(12)))
                                End If

                                If Me.IsValid(Split(13)) Then
                                    HashTable2.Add("DetExtraNumerico8", Val(Split(13)))
                                End If

                                If Me.IsValid(Split(14)) Then
                                    HashTable2.Add("DetExtraNumerico9", Val(Split(14)))
                                End If

                                If Me.IsValid(Split(15)) Then
                                    HashTable2.Add("DetExtraNumerico10", Val(Split(15)))
                                End If


                                If Me.IsValid(Split(16)) Then
                                    HashTable2.Add("DetObservaciones1", Split(16))
                                End If

                                If Me.IsValid(Split(17)) Then
                                    HashTable2.Add("DetObservaciones2", Split(17))
                                End If

                                If Me.IsValid(Split(18)) Then
                                    HashTable2.Add("DetObservaciones3", Split(18))
                                End If

                                If Me.IsValid(Split(19)) Then
                                    HashTable2.Add("DetObservaciones4", Split(19))
                                End If

                                If Me.IsValid(Split(20)) Then
                                    HashTable2.Add("DetObservaciones5", Split(20))
                                End If

                                If Me.IsValid(Split(21)) Then
                                    HashTable2.Add("DetObservaciones6", Split(21))
                                End If

                                If Me.IsValid(Split(22)) Then
                                    HashTable2.Add("DetObservaciones7", Split(22))
                                End If

                                If Me.IsValid(Split(23)) Then
                                    HashTable2.Add("DetObservaciones8", Split(23))
                                End If

                                If Me.IsValid(Split(24)) Then
                                    HashTable2.Add("DetObservaciones9", Split(24))
                                End If

                                If Me.IsValid(Split(25)) Then
                                    HashTable2.Add("DetObservaciones10", Split(25))
                                End If

                                ' Copies the group's header Hashtable and this line's extras into
                                ' the row. The header values come from FE, FD, GT and DE lines
                                ' earlier in the group, so any key they did not add is read as
                                ' Nothing.
                                Me.FillRow(row, HashTable, HashTable2, CursorNomina)

                                If Me.IsValid(Split(1)) Then
                                    ' The code is padded to 3 characters and checked against the
                                    ' catalogue. An unknown code leaves the column as Nothing and
                                    ' adds a message, but the row is still added.
                                    row("TipoPercepcion_Deduccion") = Me.ValidateField(Split(1).Trim(), "TipoPercepcion_Deduccion")
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo TipoPercepcion_Deduccion del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                ' Clave is zero-padded but never checked against a catalogue, so a
                                ' blank field becomes "000".
                                row("Clave") = Me.ValidateField(Split(2).Trim(), "Clave")
                                row("Concepto") = Split(3).Trim()

                                ' A blank amount is stored as DBNull rather than 0, so a missing
                                ' amount stays distinct from a zero amount.
                                row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(Split(4).Trim()), System.DBNull.Value, Val(Split(4)))
                                row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(Split(5).Trim()), System.DBNull.Value, Val(Split(5)))
                                row("TipoMovimiento") = "P"

                                BookDataSet.HeaderTable.Rows.Add(row)
                                HashTable2 = New Hashtable

                            End If

                        Case "DD"

                            RecordName = Split(0)

                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            If validate Then

                                row = BookDataSet.HeaderTable.NewRow()

                                ' DD stores its extras as raw strings instead of Val results.
                                ' FillRow still applies Val to every DetExtraNumerico column, so
                                ' the row gets the same numbers a DP line would produce.
                                If Me.IsValid(Split(6)) Then
                                    HashTable2.Add("DetExtraNumerico1", Split(6))
                                End If

                                If Me.IsValid(Split(7)) Then
                                    HashTable2.Add("DetExtraNumerico2", Split(7))
                                End If

                                If Me.IsValid(Split(8)) Then
                                    HashTable2.Add("DetExtraNumerico3", Split(8))
                                End If

                                If Me.IsValid(Split(9)) Then
                                    HashTable2.Add("DetExtraNumerico4", Split(9))
                                End If

                                If Me.IsValid(Split(10)) Then
                                    HashTable2.Add("DetExtraNumerico5", Split(10))
                                End If

                                If Me.IsValid(Split(11)) Then
                                    HashTable2.Add("DetExtraNumerico6", Split(11))
                                End If

                                If Me.IsValid(Split(12)) Then
                                    HashTable2.Add("DetExtraNumerico7", Split(12))
                                End If

                                If Me.IsValid(Split(13)) Then
                                    HashTable2.Add("DetExtraNumerico8", Split(13))
                                End If

                                If Me.IsValid(Split(14)) Then
                                    HashTable2.Add("DetExtraNumerico9", Split(14))
                                End If

                                If Me.IsValid(Split(15)) Then
                                    HashTable2.Add("DetExtraNumerico10", Split(15))
                                End If


                                If Me.IsValid(Split(16)) Then
                                    HashTable2.Add("DetObservaciones1", Split(16))
                                End If

                                If Me.IsValid(Split(17)) Then
                                    HashTable2.Add("DetObservaciones2", Split(17))
                                End If

                                If Me.IsValid(Split(18)) Then
                                    HashTable2.Add("DetObservaciones3", Split(18))
                                End If

                                If Me.IsValid(Split(19)) Then
                                    HashTable2.Add("DetObservaciones4", Split(19))
                                End If

                                If Me.IsValid(Split(20)) Then
                                    HashTable2.Add("DetObservaciones5", Split(20))
                                End If

                                If Me.IsValid(Split(21)) Then
                                    HashTable2.Add("DetObservaciones6", Split(21))
                                End If

                                If Me.IsValid(Split(22)) Then
                                    HashTable2.Add("DetObservaciones7", Split(22))
                                End If

                                If Me.IsValid(Split(23)) Then
                                    HashTable2.Add("DetObservaciones8", Split(23))
                                End If

                                If Me.IsValid(Split(24)) Then
                                    HashTable2.Add("DetObservaciones9", Split(24))
                                End If

                                If Me.IsValid(Split(25)) Then
                                    HashTable2.Add("DetObservaciones10", Split(25))
                                End If

                                Me.FillRow(row, HashTable, HashTable2, CursorNomina)

                                If Me.IsValid(Split(1)) Then
                                    row("TipoPercepcion_Deduccion") = Me.ValidateField(Split(1).Trim(), "TipoPercepcion_Deduccion")
                                Else
                                    Me.ErroMessage = $"{Me.ErroMessage} (El campo TipoPercepcion_Deduccion del RFC {Me.RFC} en el grupo {GroupCounter} es obligatorio)" & vbCrLf
                                End If

                                row("Clave") = Me.ValidateField(Split(2).Trim(), "Clave")
                                row("Concepto") = Split(3).Trim()

                                row("ImporteGravado") = IIf(String.IsNullOrWhiteSpace(Split(4).Trim()), System.DBNull.Value, Val(Split(4)))
                                row("ImporteExento") = IIf(String.IsNullOrWhiteSpace(Split(5).Trim()), System.DBNull.Value, Val(Split(5)))
                                ' Apart from the Val step on the extras, this branch matches DP.
                                ' The only other difference in the finished row is the D in
                                ' TipoMovimiento.
                                row("TipoMovimiento") = "D"

                                BookDataSet.HeaderTable.Rows.Add(row)

                                HashTable2 = New Hashtable

                            End If

                        Case "DI"

                            RecordName = Split(0)
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            ' DI lines must have exactly 4 fields.
                            If validate Then

                                row = BookDataSet.HeaderTable.NewRow()
                                ' DI and DH rows take only the group's header values. They get no
                                ' DetExtraNumerico or DetObservaciones values from their own line.
                                Me.FillRow(row, HashTable, CursorNomina)

                                ' Days and type are stored as raw text and the discount through
                                ' Val. Each blank value becomes DBNull.
                                row("DiasIncapacidad") = IIf(String.IsNullOrWhiteSpace(Split(1).Trim()), System.DBNull.Value, Split(1))
                                row("TipoIncapacidad") = IIf(String.IsNullOrWhiteSpace(Split(2).Trim()), System.DBNull.Value, Split(2))
                                row("DescuentoIncapacidad") = IIf(String.IsNullOrWhiteSpace(Split(3).Trim()), System.DBNull.Value, Val(Split(3)))
                                row("TipoMovimiento") = "I"
                                BookDataSet.HeaderTable.Rows.Add(row)

                            End If

                        Case "DH"

                            RecordName = Split(0)
                            ' DH lines must have exactly 5 fields.
                            Dim validate As Boolean = Me.Validatelength(Split, GroupCounter, lineCounter)
                            Dim TipoHoras As String = String.Empty
                            If validate Then

                                row = BookDataSet.HeaderTable.NewRow()
                                Me.FillRow(row, HashTable, CursorNomina)

                                ' The overtime type is matched without regard to case or
                                ' surrounding spaces: " dobles" or "DOBLES" becomes "Dobles", and
                                ' "triples" becomes "Triples". Any other value is stored exactly
                                ' as read, untrimmed.
                                If Not String.IsNullOrWhiteSpace(Split(2).Trim()) Then
                                    TipoHoras = Split(2).ToUpper.Trim()
                                    Select Case TipoHoras
                                        Case Is = "DOBLES"
                                            Split(2) = "Dobles"
                                        Case Is = "TRIPLES"
                                            Split(2) = "Triples"
                                    End Select
                                End If

                                row("DiasHorasExtra") = IIf(String.IsNullOrWhiteSpace(Split(1).Trim()), System.DBNull.Value, Split(1))
                                row("TipoHorasExtra") = IIf(String.IsNullOrWhiteSpace(Split(2).Trim()), System.DBNull.Value, Split(2))
                                row("HorasExtra") = IIf(String.IsNullOrWhiteSpace(Split(3).Trim()), System.DBNull.Value, Split(3))
                                row("ImportePagadoHorasExtra") = IIf(String.IsNullOrWhiteSpace(Split(4).Trim()), System.DBNull.Value, Val(Split(4)))
                                row("TipoMovimiento") = "H"
                                BookDataSet.HeaderTable.Rows.Add(row)

                            End If

                        Case "FR"

                            ' FR closes the group. Both tables are replaced, which lets the next
                            ' FE, FD, GT and DE add their keys again without a duplicate-key
                            ' exception. GroupCounter and Me.RFC are left unchanged.
                            HashTable = New Hashtable
                            HashTable2 = New Hashtable
                            Me.ClaveNomina = String.Empty

                    End Select

                End While

                ' Saves only a file that produced at least one row. A file with header records but
                ' no DP, DD, DI or DH lines saves nothing and updates no log entry. BookDataSet
                ' was assigned before the loop, so it is not Nothing here.
                If BookDataSet IsNot Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then

                    'Guardamos el documento
                    CLogNominasBAL.Save(BookDataSet.HeaderTable, txtPath.Split("\").Last)

                    Dim BitacoraEntity As New EntityLayer.CLS_BitacoraInfo
                    ' The log entry is looked up by the id reserved before parsing. If none is
                    ' returned, the flag is simply not written.
                    BitacoraEntity = CLogNominasBAL.GetentityObject(CursorNomina)
                    If BitacoraEntity IsNot Nothing Then

                        ' Any collected message, including those from field checks that did not
                        ' stop parsing, marks the entry as having errors. The rows have already
                        ' been saved either way.
                        If Not String.IsNullOrWhiteSpace(Me.ErroMessage) Then
                            BitacoraEntity.HasError = True
                        Else
                            BitacoraEntity.HasError = False
                        End If

                        CLogNominasBAL.Save(BitacoraEntity)
                    End If

                End If

            Catch ex As Exception

                ' Every failure inside the Try is rewrapped here with the line count, group
                ' number, current RFC and last record tag, followed by the original message and
                ' stack trace. The original exception is included only as text, not as
                ' InnerException.
                Dim excptionMessage As String = String.Format("EL error fue en la linea {0}" & _
                                                              "del grupo: {1} en el RFC {2}" & _
                                                              " el registro {3}{4} ", lineCounter, GroupCounter, Me.RFC, RecordName, vbCrLf)

                Throw New Exception(excptionMessage & ex.Message & vbCrLf & ex.StackTrace)
            Finally
                ' Runs on success, on the early return for a blank RFC and on failure, so the file
                ' is released on every exit from the Try.
                If streamReader IsNot Nothing Then streamReader.Dispose()
            End Try

            Return Nothing
        End Function
        ''' <summary>
        ''' Separate from ImportDocument, which already saved the rows through CLS_BitacoraBAL. This
        ''' calls the dataset's own Update only when HeaderTable has rows, and does nothing for
        ''' Nothing or an empty table.
        ''' </summary>
        Public Sub Save(ByRef BookDataSet As eBook.BusinessLayer.CLS_BookDataset)

            If BookDataSet IsNot Nothing AndAlso BookDataSet.HeaderTable.Rows.Count > 0 Then
                BookDataSet.Update()
            End If

        End Sub

#Region "Filling rows methods"
        ''' <summary>
        ''' Copies each header key of the group into the row column of the same name. A key that was
        ''' never added comes back from the Hashtable indexer as Nothing. Amounts and salary figures
        ''' go through Val and dates through GetDate, IdBitacora ties the row to the log entry, and
        ''' Version is set to "2" on every row.
        ''' </summary>
        Private Sub FillRow(ByRef Row As DataRow, HashTable As Hashtable, CNomina As Integer)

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
            ' Val accepts both the Double stored for Subtotal and Total and the string stored for
            ' IVAImporte, so all three columns get numbers.
            Row("Subtotal") = Val(HashTable("Subtotal"))
            Row("IVAImporte") = Val(HashTable("IVAImporte"))
            Row("IdBitacora") = CNomina
            Row("Total") = Val(HashTable("Total"))
            Row("ConceptoPago") = HashTable("ConceptoPago")
            Row("RegistroPatronal") = HashTable("RegistroPatronal")
            Row("NumEmpleado") = HashTable("NumEmpleado")
            Row("CURP") = HashTable("CURP")
            Row("TipoRegimen") = HashTable("TipoRegimen")
            Row("NumSeguridadSocial") = HashTable("NumSeguridadSocial")
            ' GetDate turns the date text back into a Date at midnight. An empty or missing value
            ' gives Date.MinValue, not DBNull.
            Row("FechaPago") = Me.GetDate(HashTable("FechaPago"))
            Row("FechaInicialPago") = Me.GetDate(HashTable("FechaInicialPago"))
            Row("FechaFinalPago") = Me.GetDate(HashTable("FechaFinalPago"))
            Row("NumDiasPagados") = HashTable("NumDiasPagados")
            Row("Departamento") = HashTable("Departamento")
            Row("CLABE") = HashTable("CLABE")
            Row("Banco") = HashTable("Banco")
            ' This is the only date set to DBNull here. When GT had no start date the key is
            ' absent, and the column gets DBNull instead of the Date.MinValue that GetDate would
            ' return.
            Row("FechaInicioRelLaboral") = IIf(HashTable("FechaInicioRelLaboral") IsNot Nothing, Me.GetDate(HashTable("FechaInicioRelLaboral")), DBNull.Value)
            Row("Antiguedad") = HashTable("Antiguedad")
            Row("Puesto") = HashTable("Puesto")
            Row("TipoContrato") = HashTable("TipoContrato")
            Row("TipoJornada") = HashTable("TipoJornada")
            Row("PeriodicidadPago") = HashTable("PeriodicidadPago")
            Row("ClaveNomina") = HashTable("ClaveNomina")
            Row("SalarioBaseCotApor") = Val(HashTable("SalarioBaseCotApor"))
            Row("RiesgoPuesto") = HashTable("RiesgoPuesto")
            Row("SalarioDiarioIntegrado") = Val(HashTable("SalarioDiarioIntegrado"))
            Row("Version") = "2"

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

        End Sub
        ''' <summary>
        ''' Used by DP and DD. It fills the header columns through the three-argument overload, then
        ''' the ten numeric extras through Val and the ten remarks from the per-row table.
        ''' </summary>
        Private Sub FillRow(ByRef Row As DataRow, HT1 As Hashtable, Hashtable As Hashtable, Cnomina As Integer)
            Me.FillRow(Row, HT1, Cnomina)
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

#End Region

        ''' <summary>
        ''' Uses VB's implicit String-to-Date conversion, which follows the current culture. It then
        ''' rebuilds the Date from its year, month and day, dropping any time of day, so a value at
        ''' 13:45 comes back at 00:00 of the same day. Empty or Nothing input returns Date.MinValue.
        ''' </summary>
        Private Function GetDate(Fecha As String) As Date
            If Not String.IsNullOrEmpty(Fecha) Then

                Dim _date As Date = Fecha
                Dim splitDate As String() = _date.ToString("yyyy/MM/dd").Split("/")

                _date = New Date(CInt(splitDate(0)), CInt(splitDate(1)), CInt(splitDate(2)))

                Return _date
            Else
                Return Date.MinValue
            End If
        End Function
        ''' <summary>
        ''' True when the value has at least one non-whitespace character, after being turned into
        ''' text if it is not already a String. So "" and " " are False, and "0" is True.
        ''' </summary>
        Private Function IsValid(value As Object) As Boolean
            If value.GetType <> GetType(String) Then value = value.ToString
            If Not String.IsNullOrWhiteSpace(value) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Returns the normalised value, or Nothing when an optional field is blank, when a check
        ''' fails, or when FieldName is not listed. A failed check adds a message naming Me.RFC.
        ''' Every failing case drops out of the Select to the final Return Nothing, so callers store
        ''' Nothing in the column.
        ''' </summary>
        Private Function ValidateField(Value As String, FieldName As String) As String

            Select Case FieldName

                Case Is = "TipoRegimen"

                    ' CInt throws for non-numeric text, which ends the import through
                    ' ImportDocument's catch. The code is checked as a number, and padding is
                    ' applied only after the check passes.
                    If CLS_Catalogos.CLS_TipoRegimen.VerifyCode(CInt(Value)) Then
                        Value = Me.FillValues(Value)
                        Return Value
                    Else
                        Me.ErroMessage = String.Format("{0} (Verificar el campo TipoRegimen del RFC " & Me.RFC & " el valor " & Value & " no existe en el catalogo de TipoRegimen.)" & vbCrLf & " ", Me.ErroMessage)
                    End If

                Case Is = "Banco"

                    ' Banco is padded before the lookup, so "2" is looked up as "002". A blank
                    ' value returns Nothing with no message.
                    If Not String.IsNullOrWhiteSpace(Value) Then
                        Value = Me.FillValues(Value)
                        If Not CLS_Catalogos.CLS_Bancos.VerifyCode(Value) Then
                            Me.ErroMessage = String.Format("{0} (Verificar el campo Banco del RFC " & Me.RFC & " el valor " & Value & " no existe en el catalogo de bancos.)" & vbCrLf & " ", Me.ErroMessage)
                        Else
                            Return Value
                        End If
                    End If

                Case Is = "RiesgoPuesto"

                    If Not String.IsNullOrWhiteSpace(Value) Then
                        ' Checked as a number like TipoRegimen, but here a blank value is allowed
                        ' and skips both the conversion and the lookup.
                        If CLS_Catalogos.CLS_RiesgoPuesto.VerifyCode(CInt(Value)) Then
                            Value = Me.FillValues(Value)
                            Return Value
                        Else
                            Me.ErroMessage = String.Format("{0} (Verificar el campo RiesgoPuesto del RFC " & Me.RFC & " el valor " & Value & " no existe en el catalogo de RiesgoPuesto.)" & vbCrLf & " ", Me.ErroMessage)
                        End If
                    End If


                Case Is = "TipoPercepcion_Deduccion"
                    ' Padded before the lookup, which uses the string, as for Banco.
                    ' ImportDocument calls this only after IsValid, so the value is not blank.
                    Value = Me.FillValues(Value)
                    If Not CLS_Catalogos.CLS_TipoPercepcion_Deduccion.VerifyCode(Value) Then
                        Me.ErroMessage = String.Format("{0} (Verificar el campo TipoPercepcion_Deduccion del RFC " & Me.RFC & " el valor " & Value & " no existe en el catalogo de TipoPercepcion_Deduccion. " & vbCrLf, Me.ErroMessage)
                    Else
                        Return Value
                    End If


                Case Is = "CLABE"

                    If Not String.IsNullOrWhiteSpace(Value) Then
                        ' Only the length is checked, so any 18-character text passes. A blank
                        ' value returns Nothing with no message.
                        If Value.Length <> 18 Then
                            Me.ErroMessage = String.Format("{0} (Verificar el campo CLABE del RFC " & Me.RFC & " la longitud del valor " & Value & " Debe ser de 18 digitos.)" & vbCrLf & " ", Me.ErroMessage)
                        Else
                            Return Value
                        End If

                    End If

                Case Is = "Clave"

                    ' Padded but never looked up, so this case always returns a value of at least
                    ' 3 characters.
                    Value = Me.FillValues(Value)
                    Return Value

                Case Is = "Curp"

                    If Value.Length <> 18 Then
                        Me.ErroMessage = String.Format("{0} (Verificar el campo Curp del RFC " & Me.RFC & " la longitud del valor " & Value & " Debe ser de 18 digitos.)" & vbCrLf & " ", Me.ErroMessage)
                    Else
                        Return Value
                    End If


                Case Is = "RFC"

                    ' The RFC check counts only the length: exactly 13 characters passes, whatever
                    ' the characters are.
                    If Value.Length <> 13 Then
                        Me.ErroMessage = String.Format("{0} (Verificar el campo RFC del RFC " & Me.RFC & " la longitud del valor " & Value & " Debe ser de 13 digitos.)" & vbCrLf & " ", Me.ErroMessage)
                    Else
                        Return Value
                    End If


            End Select

            Return Nothing
        End Function
        ''' <summary>
        ''' Trims the value and left-pads it with zeros to at least 3 characters: "7" gives "007", "
        ''' 45 " gives "045" and "" gives "000". Longer values such as "1234" are only trimmed.
        ''' </summary>
        Private Function FillValues(Value As String) As String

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
        ''' Checks the field count for each record tag, where the count includes the tag itself, so
        ''' FE's 25 means 24 values. For a listed tag it returns True or throws with the line and
        ''' group, and ImportDocument's catch wraps that exception again. DE is accepted with no
        ''' count check. Tags are upper-cased here, but ImportDocument reaches this only from its
        ''' own case-sensitive branches.
        ''' </summary>
        Private Function Validatelength(ByVal Split() As String, ByVal Grupo As Integer, LineCounter As Integer) As Boolean

            Try
                Select Case Split(0).ToString().ToUpper()
                    Case Is = "FE"

                        If Split.Length = 25 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": la longitud del apartado FE en el grupo " & Grupo & " debe ser de 24 posiciones. favor de verificarlo.")
                        End If

                    Case Is = "FD"

                        If Split.Length = 2 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado FD en el grupo " & Grupo & " debe ser de 1 posicion. Favor de verificarlo")
                        End If

                    Case Is = "GT"

                        If Split.Length = 22 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado GT en el grupo " & Grupo & " debe ser de 21 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DE"
                        Return True

                    Case Is = "DP"

                        ' DP and DD have only a minimum. ImportDocument pads them to 26 fields
                        ' before this call, so a line with 6 to 25 fields arrives here with 26.
                        If Split.Length >= 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DP en el grupo " & Grupo & " debe ser de minimo 5 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DD"

                        If Split.Length >= 6 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DD en el grupo " & Grupo & " debe ser de minimo 6 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DI"

                        If Split.Length = 4 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DI en el grupo " & Grupo & " debe ser de 3 posiciones. Favor de verificarlos. ")
                        End If

                    Case Is = "DH"

                        If Split.Length = 5 Then
                            Return True
                        Else
                            Throw New Exception("Linea: " & LineCounter & ": La longitud del apartado DH en el grupo " & Grupo & " debe ser de 4 posiciones. Favor de verificarlos. ")
                        End If

                End Select

            Catch ex As Exception
                Throw ex
            End Try

            ' Reached only for a tag that none of the cases above lists.
            Return False
        End Function
    End Class
End Namespace
