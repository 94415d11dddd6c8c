' Imports payroll CFDI XML files into the receipt book. GetXmlFileInfo checks one file and fills a
' caller's DataRow with its summary and a valid or invalid mark, while ImportXML does the import
' itself. ImportXML builds a NominaEntity from a DataSet view of the file, loads the typed 3.2 or
' 3.3 comprobante, and passes both to CreateRecibosBookDataSet. That method saves the comprobante
' first through CreateComprobante or CreateComprobante33. It then adds one book row per deduction,
' perception, overtime entry and incapacity, each seeded by FillRowInfo or FillRowInfo33, and
' saves a log record before updating the book. GetOriginalString, ReadTextFile and CadenaEscape
' produce the original string stored with the comprobante.
Imports CFDLib
Imports CFDLib.Entities
Imports CFDLib.Bussines
Imports System.Xml
Imports System.Xml.Linq
Imports System.Linq
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The class declares no fields. Every method creates its own business-layer objects and reads
    ''' the connection string from global configuration when it needs it, so no state carries over
    ''' between calls on one instance. A caller can run GetXmlFileInfo and ImportXML on the same
    ''' path in either order, and neither depends on the other having run.
    ''' </summary>
    Public Class CLS_ImportXml2ReciboBAL

        ''' <summary>
        ''' Returns 0 on success; every failure reaches the caller as an exception. The same file is
        ''' read four times: as a DataSet for its version, as a cfdv3_3 or cfdv3_2 object, as a
        ''' DataSet in CreateNominaObject, and as raw text inside CreateComprobante33 or
        ''' CreateComprobante.
        ''' </summary>
        Function ImportXML(FileName As String) As Integer

            ' Any failure, whether it comes from reading, from CreateNominaObject or from the save
            ' chain, is caught here and thrown again as a plain Exception that carries only the
            ' message. Callers therefore cannot tell failures apart by exception type. Messages
            ' built further down, which already hold a stack trace, pass through unchanged as
            ' text.
            Try
                ' The version picks the model as GetXmlFileInfo decides it: "3.3" exactly, else
                ' 3.2. Each variable is typed, so each call below binds to its own overload of
                ' CreateRecibosBookDataSet at compile time.
                Dim xmlDoc As New DataSet
                ' ReadXml infers a table for each element name. Row 0 of the "Comprobante" table
                ' holds the root element's attributes, which is why the version is read from
                ' there. If the file is missing or is not well-formed XML, the exception from this
                ' call ends the import before any payroll data is read.
                xmlDoc.ReadXml(FileName)
                Dim Version33 As Boolean = xmlDoc.Tables("Comprobante").Rows(0).Item("Version").ToString() = "3.3"

                ' The payroll data is built before the typed comprobante is loaded. A file without
                ' a Nomina node therefore fails inside CreateNominaObject with its own message,
                ' and nothing is saved. A Deducciones node with no Deduccion child also fails at
                ' this point.
                Dim nomina As NominaEntity = CreateNominaObject(FileName)

                If nomina IsNot Nothing Then

                    If Version33 Then
                        ' LoadFromFile deserialises the same file again, this time into the 3.3
                        ' model. The typed object supplies the header, tax and concept values,
                        ' while the payroll lists come from the NominaEntity built above.
                        Dim oComprobante33 As cfdv3_3.Comprobante = cfdv3_3.Comprobante.LoadFromFile(FileName)
                        ' The overload is chosen by the static type of oComprobante33. The 3.3
                        ' path therefore uses CreateComprobante33 and FillRowInfo33, which do not
                        ' read receptor address fields.
                        CreateRecibosBookDataSet(oComprobante33, nomina, FileName)
                    Else
                        ' A 3.2 file is deserialised into the older model. Its receptor must carry
                        ' a Domicilio node, because FillRowInfo reads its fields without a null
                        ' check.
                        Dim oComprobante32 As cfdv3_2.Comprobante = cfdv3_2.Comprobante.LoadFromFile(FileName)
                        CreateRecibosBookDataSet(oComprobante32, nomina, FileName)
                    End If


                Else
                    Throw New Exception("No pude crear el objeto nomina, favor de intentarlo de nuevo.")

                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try

            ' The result is 0 whenever the method returns at all. Success is signalled by not
            ' throwing, so the return value carries no further information.
            Return 0
        End Function

        ''' <summary>
        ''' Validates a single file for a preview grid and writes its summary into nRow, which must
        ''' already have the columns used below. Rejections such as a foreign issuer, a duplicate or
        ''' a missing stamp are written to ResultMessage with IsValid set to inValid instead of
        ''' being thrown. The same row instance is returned, and nothing is saved to the database
        ''' here.
        ''' </summary>
        Function GetXmlFileInfo(nRow As DataRow, FilePath As String, Optional ByVal ValidaIfExists As Boolean = True) As DataRow

            ' This outer handler only sees exceptions raised outside the inner block, for example
            ' from EndEdit in the Finally or from writing ResultMessage when the row lacks that
            ' column. Those are thrown to the caller with the message alone.
            Try

                Dim Found As Boolean = True
                Dim TimbreFiscal As DataTable = Nothing

                Try

                    With nRow
                        ' BeginEdit is matched by EndEdit in the Finally, so the edit is always
                        ' closed. When a check throws partway through, the fields written before
                        ' the failure stay in the row next to the error message.
                        .BeginEdit()
                        nRow("FullFileName") = FilePath
                        ' Only the text after the last backslash is kept. For example,
                        ' "C:\in\r1.xml" gives "r1.xml". A path with no backslash is kept whole,
                        ' and forward slashes are not treated as separators.
                        nRow("FileName") = FilePath.Split("\"c).Last

                        Dim xmlDoc As DataSet = New DataSet()
                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        Dim ComprobanteInfo As New CLS_ComprobanteInfo
                        xmlDoc = New DataSet()
                        xmlDoc.ReadXml(FilePath)
                        ' The version test matches the one in ImportXML. A file that passes here
                        ' as 3.3 goes down the same branch when it is imported.
                        If xmlDoc.Tables("Comprobante").Rows(0).Item("Version").ToString() = "3.3" Then


                            'Obtenemos el archivo Recibo 3.3
                            Dim ReciboBAL As New CLS_ReciboBAL
                            Dim recibosTable As New DataTable
                            ' The typed 3.3 load happens before the Nomina check. A file that
                            ' cannot be deserialised is therefore reported through the catch with
                            ' the loader's message, even if it has no payroll data.
                            Dim xmlComprobante33 As cfdv3_3.Comprobante = cfdv3_3.Comprobante.LoadFromFile(FilePath)

                            ' A payroll receipt needs a "Nomina" table with at least one row.
                            ' Without one, the row is marked invalid with a message and no further
                            ' checks run.
                            If xmlDoc IsNot Nothing AndAlso xmlDoc.Tables.Contains("Nomina") AndAlso xmlDoc.Tables("Nomina").Rows.Count > 0 Then


                                'Obtenemos el RFC de la empresa conectada
                                Dim BAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                                Dim BE As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

                                ' GetCompaniaInfo returns the company the session is connected to.
                                ' Its RFC is the reference that every imported receipt must carry
                                ' as issuer.
                                BE = BAL.GetCompaniaInfo

                                ' Only the company RFC is upper-cased. The issuer RFC from the XML
                                ' is compared exactly as written, so company "abc" becomes "ABC"
                                ' and matches an issuer "ABC", but an issuer written "abc" would
                                ' be rejected.
                                If String.Compare(BE.Rfc.ToUpper(), xmlComprobante33.Emisor.Rfc) <> 0 Then
                                    Throw New Exception("Este recibo no fué emitido por esta Empresa.")
                                End If

                                ' A missing Serie is turned into an empty string here. The Serie
                                ' column and the series-folio lookup key then get "" rather than
                                ' Nothing.
                                If xmlComprobante33.Serie Is Nothing Then
                                    xmlComprobante33.Serie = String.Empty
                                End If
                                ' In 3.3 the employee number is read through the table index that
                                ' GetIndexFromDataSet returns for "Receptor" and "NumEmpleado".
                                ' The 3.2 branch reads it straight from the Nomina table instead.
                                Dim indexReceptor As Integer = ComprobanteBAL.GetIndexFromDataSet(xmlDoc, "Receptor", "NumEmpleado")

                                nRow("Serie") = xmlComprobante33.Serie
                                nRow("Folio") = xmlComprobante33.Folio
                                ' InvoiceDate holds the payment date from the payroll node, not
                                ' the comprobante's issue date. In the 3.2 branch this value is
                                ' also the date used for the duplicate lookup.
                                nRow("InvoiceDate") = xmlDoc.Tables("Nomina").Rows(0).Item("FechaPago")
                                nRow("EmisorRFC") = xmlComprobante33.Emisor.Rfc
                                nRow("ReceptorRFC") = xmlComprobante33.Receptor.Rfc
                                nRow("NumEmpleado") = xmlDoc.Tables(indexReceptor).Rows(0).Item("NumEmpleado")
                                nRow("SubTotal") = xmlComprobante33.SubTotal
                                nRow("TotalAmount") = xmlComprobante33.Total

                                ' Tables returns Nothing when the file has no TimbreFiscalDigital
                                ' element. That result is how an unstamped receipt is detected.
                                TimbreFiscal = xmlDoc.Tables("TimbreFiscalDigital")
                                If TimbreFiscal IsNot Nothing Then

                                    ''Obtenemos el comprobante
                                    'Validamos si la serie esta configurada para el proyecto actual
                                    Dim cSerieFolio As String = String.Format("{0}{1}", xmlComprobante33.Serie, xmlComprobante33.Folio)
                                    ' The duplicate key is Serie followed by Folio, with no
                                    ' separator. For example, Serie "A" and Folio "15" give "A15",
                                    ' and an empty Serie with Folio "15" gives "15".
                                    recibosTable = ReciboBAL.GetRecibosBySeriesFolios(cSerieFolio)
                                    Found = True

                                Else


                                    ' A 3.3 receipt without a fiscal stamp is always rejected. The
                                    ' 3.2 branch still accepts one and looks for duplicates by
                                    ' series, folio and date.
                                    Throw New Exception("El comprobante no está timbrado")

                                End If

                                ' Any existing receipt row with the same series-folio key counts
                                ' as a duplicate. The table stays empty when the stamp check above
                                ' threw, but that path never gets here.
                                If recibosTable IsNot Nothing AndAlso recibosTable.Rows.Count > 0 Then
                                    Throw New Exception("Ya existe el comprobante en la base de datos.")
                                End If

                                ' Valid is written only after the issuer, stamp and duplicate
                                ' checks have all passed without throwing.
                                nRow("IsValid") = ShowInXml.Valid
                            Else

                                ' A file without payroll data is not an error here. The row is
                                ' marked invalid with this message, and the method returns
                                ' normally.
                                nRow("ResultMessage") = "El archivo xml  no teiene informacion relacionada con el complemento nomina."
                                nRow("IsValid") = ShowInXml.inValid
                            End If

                        Else
                            'Obtenemos el archivo Recibo 3.2
                            Dim xmlNomina As cfdv3_2.Comprobante = cfdv3_2.Comprobante.LoadFromFile(FilePath)
                            ' In the 3.2 branch the typed load also runs before this payroll
                            ' check, so a file that does not deserialise is reported with the
                            ' loader's message.
                            If xmlDoc IsNot Nothing AndAlso xmlDoc.Tables.Contains("Nomina") AndAlso xmlDoc.Tables("Nomina").Rows.Count > 0 Then


                                'Obtenemos el RFC de la empresa conectada
                                Dim BAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                                Dim BE As New CoreFoundation.eBook.EntityObjects.DefaultBooks.CLS_CompaniaInfo

                                BE = BAL.GetCompaniaInfo

                                ' This RFC test is the same as in the 3.3 branch. The company RFC
                                ' is upper-cased and the issuer RFC is compared exactly as it
                                ' appears in the XML.
                                If String.Compare(BE.Rfc.ToUpper(), xmlNomina.Emisor.rfc) <> 0 Then
                                    Throw New Exception("Este recibo no fué emitido por esta Empresa.")
                                End If

                                If xmlNomina.serie Is Nothing Then
                                    xmlNomina.serie = String.Empty
                                End If
                                nRow("Serie") = xmlNomina.serie
                                nRow("Folio") = xmlNomina.folio
                                nRow("InvoiceDate") = xmlDoc.Tables("Nomina").Rows(0).Item("FechaPago")
                                nRow("EmisorRFC") = xmlNomina.Emisor.rfc
                                nRow("ReceptorRFC") = xmlNomina.Receptor.rfc
                                ' 3.2 payroll files keep NumEmpleado on the Nomina node itself, so
                                ' it is read from row 0 of that table without any index lookup.
                                nRow("NumEmpleado") = xmlDoc.Tables("Nomina").Rows(0).Item("NumEmpleado")
                                nRow("SubTotal") = xmlNomina.subTotal
                                nRow("TotalAmount") = xmlNomina.total

                                TimbreFiscal = xmlDoc.Tables("TimbreFiscalDigital")
                                ' For a stamped 3.2 file, the existing-receipt lookup uses the
                                ' UUID from row 0 of TimbreFiscalDigital. For an unstamped one, it
                                ' uses series, folio and the payment date stored in InvoiceDate.
                                If TimbreFiscal IsNot Nothing Then

                                    ''Obtenemos el comprobante
                                    'Validamos si la serie esta configurada para el proyecto actual
                                    ComprobanteInfo = ComprobanteBAL.GetComprobante(xmlDoc.Tables("TimbreFiscalDigital").Rows(0).Item("UUID"))
                                    Found = True

                                Else

                                    ' CDate converts the payment date just copied into the row. A
                                    ' value it cannot parse throws, and the catch below turns that
                                    ' into the row's ResultMessage.
                                    ComprobanteInfo = ComprobanteBAL.GetComprobanteBySerieFolioFecha(xmlNomina.serie, xmlNomina.folio, CDate(nRow("InvoiceDate")))
                                    Found = False
                                End If

                                ' A returned comprobante counts as a duplicate only when its Id is
                                ' above zero. Nothing and an Id of 0 both let the file through.
                                If ComprobanteInfo IsNot Nothing AndAlso ComprobanteInfo.Id > 0 Then
                                    Throw New Exception("Ya existe el comprobante en la base de datos.")
                                End If

                                nRow("IsValid") = ShowInXml.Valid
                            Else

                                nRow("ResultMessage") = "El archivo xml  no teiene informacion relacionada con el complemento nomina."
                                nRow("IsValid") = ShowInXml.inValid
                            End If
                        End If

                    End With


                Catch ex As Exception

                    ' Every exception raised during validation ends up here as the row's message,
                    ' with the row marked invalid. The method still returns the row instead of
                    ' throwing.
                    nRow("ResultMessage") = ex.Message
                    nRow("IsValid") = ShowInXml.inValid

                Finally

                    nRow.EndEdit()

                End Try
                ' The returned row is the very object passed in, so the caller's table already
                ' holds the changes even if the return value is ignored.
                Return nRow

            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Builds the payroll entity from a DataSet view of the file. Each attribute is copied from
        ''' row 0 of its table, and only when the column exists, so an attribute missing from the
        ''' XML leaves the entity's default. Deductions, overtime, incapacities and perceptions
        ''' become lists. The method either returns a filled entity or throws, and every exception
        ''' is rethrown with its message and stack trace joined into one text.
        ''' </summary>
        Private Function CreateNominaObject(FileName As String) As NominaEntity

            Try

                Dim nomina As New NominaEntity
                Dim ComprobanteBAL As New CLS_ComprobanteBAL
                Dim CompNomina As DataSet

                ' An empty or Nothing path is rejected before any read is attempted, with the
                ' message about the XML path.
                If Not String.IsNullOrEmpty(FileName) Then

                    CompNomina = New DataSet
                    CompNomina.ReadXml(FileName)

                    ' Without a Nomina table that has rows there is nothing to import. The method
                    ' throws, so ImportXML stops before any typed load or save.
                    If CompNomina IsNot Nothing AndAlso CompNomina.Tables.Contains("Nomina") AndAlso CompNomina.Tables("Nomina").Rows.Count > 0 Then

                        'Obteniendo datos de la nomina
                        With nomina


                            'Receptor

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Antiguedad")).Columns.Contains("Antiguedad") Then

                                ' The same GetIndexFromDataSet call locates the table twice, once
                                ' for the column test and once for the read, and only row 0 is
                                ' used. CInt throws on text that is not numeric, which aborts the
                                ' whole import. It rounds half to even, so "2.5" gives 2.
                                .Antiguedad = CInt(CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Antiguedad")).Rows(0).Item("Antiguedad"))
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Banco")).Columns.Contains("Banco") Then
                                ' Banco is copied as the raw cell object. Whatever conversion
                                ' happens depends on the property's declared type.
                                .Banco = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Banco")).Rows(0).Item("Banco")
                            End If

                            'Nomina
                            If CompNomina.Tables("Nomina").Columns.Contains("Clabe") Then
                                ' Clabe is read from the Nomina table rather than through the
                                ' Receptor lookup used for the fields around it.
                                .Clabe = CompNomina.Tables("Nomina").Rows(0).Item("Clabe")
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Curp")).Columns.Contains("Curp") Then
                                .Curp = CStr(CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Curp")).Rows(0).Item("Curp"))
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Departamento")).Columns.Contains("Departamento") Then
                                .Departamento = CStr(CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Departamento")).Rows(0).Item("Departamento"))
                            End If

                            If CompNomina.Tables("Nomina").Columns.Contains("FechaFinalPago") Then
                                ' CDate parses with the current culture. An ISO value such as
                                ' yyyy-MM-dd is accepted, while an unparseable date throws and
                                ' ends the import.
                                .FechaFinalPago = CDate(CompNomina.Tables("Nomina").Rows(0).Item("FechaFinalPago"))
                            End If

                            If CompNomina.Tables("Nomina").Columns.Contains("FechaInicialPago") Then
                                .FechaInicialPago = CDate(CompNomina.Tables("Nomina").Rows(0).Item("FechaInicialPago"))
                            End If

                            If CompNomina.Tables("Nomina").Columns.Contains("FechaPago") Then
                                ' FechaPago has to be set before FechaInicioRelLaboral below,
                                ' because that field falls back to it. If FechaPago is also
                                ' absent, the fallback copies the entity's default date.
                                .FechaPago = CDate(CompNomina.Tables("Nomina").Rows(0).Item("FechaPago"))
                            End If

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "FechaInicioRelLaboral")).Columns.Contains("FechaInicioRelLaboral") Then
                                .FechaInicioRelLaboral = CDate(CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "FechaInicioRelLaboral")).Rows(0).Item("FechaInicioRelLaboral"))
                            Else
                                ' When no start date of the working relationship is given, the
                                ' payment date is used in its place. The row column
                                ' FechaInicioRelLaboral is then never left empty.
                                .FechaInicioRelLaboral = .FechaPago
                            End If
                            If CompNomina.Tables("Nomina").Columns.Contains("NumDiasPagados") Then
                                ' CDec keeps decimal days, so "15.5" gives 15.5 paid days.
                                .NumDiasPagados = CDec(CompNomina.Tables("Nomina").Rows(0).Item("NumDiasPagados"))
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "NumEmpleado")).Columns.Contains("NumEmpleado") Then
                                .NumEmpleado = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "NumEmpleado")).Rows(0).Item("NumEmpleado")
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "NumSeguridadSocial")).Columns.Contains("NumSeguridadSocial") Then
                                .NumSeguridadSocial = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "NumSeguridadSocial")).Rows(0).Item("NumSeguridadSocial")
                            End If

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "PeriodicidadPago")).Columns.Contains("PeriodicidadPago") Then
                                .PeriodicidadPago = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "PeriodicidadPago")).Rows(0).Item("PeriodicidadPago")
                            End If

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Puesto")).Columns.Contains("Puesto") Then
                                .Puesto = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "Puesto")).Rows(0).Item("Puesto")
                            End If

                            ' RegistroPatronal is the only field looked up under "Emisor". All the
                            ' other worker fields here are searched under "Receptor".
                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Emisor", "RegistroPatronal")).Columns.Contains("RegistroPatronal") Then
                                .RegistroPatronal = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Emisor", "RegistroPatronal")).Rows(0).Item("RegistroPatronal")
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "RiesgoPuesto")).Columns.Contains("RiesgoPuesto") Then
                                .RiesgoPuesto = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "RiesgoPuesto")).Rows(0).Item("RiesgoPuesto")
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "SalarioBaseCotApor")).Columns.Contains("SalarioBaseCotApor") Then
                                ' The source column is SalarioBaseCotApor, and it is stored in the
                                ' entity property spelled SalarioBaseCotApoor. FillRowInfo reads
                                ' that same property back.
                                .SalarioBaseCotApoor = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "SalarioBaseCotApor")).Rows(0).Item("SalarioBaseCotApor")
                            End If


                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "SalarioDiarioIntegrado")).Columns.Contains("SalarioDiarioIntegrado") Then
                                .SalarioDiarioIntegrado = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "SalarioDiarioIntegrado")).Rows(0).Item("SalarioDiarioIntegrado")
                            End If

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "TipoContrato")).Columns.Contains("TipoContrato") Then
                                .TipoContrato = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "TipoContrato")).Rows(0).Item("TipoContrato")
                            End If

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "TipoJornada")).Columns.Contains("TipoJornada") Then
                                .TipoJornada = CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "TipoJornada")).Rows(0).Item("TipoJornada")
                            End If

                            If CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "TipoRegimen")).Columns.Contains("TipoRegimen") Then
                                .TipoRegimen = CInt(CompNomina.Tables(ComprobanteBAL.GetIndexFromDataSet(CompNomina, "Receptor", "TipoRegimen")).Rows(0).Item("TipoRegimen"))
                            End If

                            'Obteniendo Datos de la deduccion

                            If CompNomina.Tables.Contains("Deducciones") AndAlso CompNomina.Tables("Deducciones").Rows().Count > 0 Then

                                .DeduccionesEntity = New DeduccionesEntity

                                If CompNomina.Tables("Deducciones").Columns.Contains("TotalExento") Then

                                    .DeduccionesEntity.TotalExento = CDec(CompNomina.Tables("Deducciones").Rows(0).Item("TotalExento"))

                                End If

                                If CompNomina.Tables("Deducciones").Columns.Contains("TotalGravado") Then
                                    .DeduccionesEntity.TotalGravado = CDec(CompNomina.Tables("Deducciones").Rows(0).Item("TotalGravado"))

                                End If

                                ' A Deducciones node must have at least one Deduccion row, or the
                                ' import fails with this message. Overtime and incapacity
                                ' containers without items are simply skipped. Whenever
                                ' DeduccionesEntity is set, its list is therefore set too, which
                                ' the Count test in CreateRecibosBookDataSet relies on.
                                If CompNomina.Tables.Contains("Deduccion") AndAlso CompNomina.Tables("Deduccion").Rows().Count > 0 Then
                                    Dim deduccion As DeduccionEntity


                                    .DeduccionesEntity.DeduccionEntity = New List(Of DeduccionEntity)

                                    ' ReadXml puts every Deduccion element in the file into this
                                    ' one table. Each row becomes one entity, in document order,
                                    ' with its columns checked one at a time.
                                    For Each dRow As DataRow In CompNomina.Tables("Deduccion").Rows

                                        deduccion = New DeduccionEntity

                                        If CompNomina.Tables("Deduccion").Columns.Contains("Clave") Then
                                            deduccion.Clave = dRow.Item("Clave")
                                        End If


                                        If CompNomina.Tables("Deduccion").Columns.Contains("Concepto") Then
                                            deduccion.Concepto = dRow.Item("Concepto")
                                        End If

                                        If CompNomina.Tables("Deduccion").Columns.Contains("ImporteExento") Then
                                            deduccion.ImporteExento = CDec(dRow.Item("ImporteExento"))
                                        End If

                                        If CompNomina.Tables("Deduccion").Columns.Contains("ImporteGravado") Then
                                            deduccion.ImporteGravado = CDec(dRow.Item("ImporteGravado"))
                                        End If

                                        If CompNomina.Tables("Deduccion").Columns.Contains("TipoDeduccion") Then
                                            deduccion.TipoDeduccion = dRow.Item("TipoDeduccion")
                                        End If

                                        .DeduccionesEntity.DeduccionEntity.Add(deduccion)

                                    Next

                                Else
                                    Throw New Exception("Este archivo no tiene nodo deduccion.")
                                End If
                            End If


                            'Obteniendo Datos de las horasextras
                            If CompNomina.Tables.Contains("HorasExtras") AndAlso CompNomina.Tables.Contains("HorasExtra") AndAlso CompNomina.Tables("HorasExtra").Rows().Count > 0 Then
                                Dim h_extra As HoraExtraEntity


                                .HorasExtraEntity = New List(Of HoraExtraEntity)

                                For Each dRow As DataRow In CompNomina.Tables("HorasExtra").Rows

                                    h_extra = New HoraExtraEntity

                                    If CompNomina.Tables("HorasExtra").Columns.Contains("Dias") Then
                                        ' Dias and HorasExtra go through CInt, so non-numeric text
                                        ' aborts the import, while ImportePagado keeps decimals
                                        ' through CDec.
                                        h_extra.Dias = CInt(dRow.Item("Dias"))
                                    End If

                                    If CompNomina.Tables("HorasExtra").Columns.Contains("HorasExtra") Then
                                        h_extra.HorasExtra = CInt(dRow.Item("HorasExtra"))
                                    End If

                                    If CompNomina.Tables("HorasExtra").Columns.Contains("ImportePagado") Then
                                        h_extra.ImportePagado = CDec(dRow.Item("ImportePagado"))
                                    End If

                                    If CompNomina.Tables("HorasExtra").Columns.Contains("TipoHoras") Then
                                        h_extra.TipoHoras = dRow.Item("TipoHoras")
                                    End If

                                    .HorasExtraEntity.Add(h_extra)
                                Next

                            End If


                            ' Incapacities follow the same rule as overtime. The container and the
                            ' item table must both be present, and the item table must have rows,
                            ' or the list is left unset.
                            If CompNomina.Tables.Contains("Incapacidades") AndAlso CompNomina.Tables.Contains("Incapacidad") AndAlso CompNomina.Tables("Incapacidad").Rows().Count > 0 Then
                                Dim incapacidad As IncapacidadEntity

                                .IncapacidadEntity = New List(Of IncapacidadEntity)


                                For Each dRow As DataRow In CompNomina.Tables("Incapacidad").Rows
                                    incapacidad = New IncapacidadEntity

                                    If CompNomina.Tables("Incapacidad").Columns.Contains("Descuento") Then
                                        incapacidad.Descuento = CDec(dRow.Item("Descuento"))
                                    End If

                                    If CompNomina.Tables("Incapacidad").Columns.Contains("DiasIncapacidad") Then
                                        incapacidad.DiasIncapacidad = CDec(dRow.Item("DiasIncapacidad"))
                                    End If

                                    If CompNomina.Tables("Incapacidad").Columns.Contains("TipoIncapacidad") Then
                                        incapacidad.TipoIncapacidad = CInt(dRow.Item("TipoIncapacidad"))
                                    End If

                                    .IncapacidadEntity.Add(incapacidad)
                                Next

                            End If

                            ' Perceptions are read only when at least one Percepcion row exists.
                            ' The totals come from row 0 of the Percepciones table.
                            If CompNomina.Tables.Contains("Percepciones") AndAlso CompNomina.Tables.Contains("Percepcion") AndAlso CompNomina.Tables("Percepcion").Rows().Count > 0 Then

                                .PercepcionesEntity = New PercepcionesEntity

                                If CompNomina.Tables("Percepciones").Columns.Contains("TotalExento") Then
                                    .PercepcionesEntity.TotalExento = CDec(CompNomina.Tables("Percepciones").Rows(0).Item("TotalExento"))

                                End If

                                If CompNomina.Tables("Percepciones").Columns.Contains("TotalGravado") Then
                                    .PercepcionesEntity.TotalGravado = CDec(CompNomina.Tables("Percepciones").Rows(0).Item("TotalGravado"))
                                End If

                                Dim Percepcion As PercepcionEntity
                                For Each dRow As DataRow In CompNomina.Tables("Percepcion").Rows

                                    Percepcion = New PercepcionEntity

                                    If CompNomina.Tables("Percepcion").Columns.Contains("Clave") Then
                                        Percepcion.Clave = dRow.Item("Clave")
                                    End If

                                    If CompNomina.Tables("Percepcion").Columns.Contains("Concepto") Then
                                        Percepcion.Concepto = dRow.Item("Concepto")
                                    End If

                                    If CompNomina.Tables("Percepcion").Columns.Contains("ImporteExento") Then
                                        Percepcion.ImporteExento = CDec(dRow.Item("ImporteExento"))
                                    End If

                                    If CompNomina.Tables("Percepcion").Columns.Contains("ImporteGravado") Then
                                        Percepcion.ImporteGravado = CDec(dRow.Item("ImporteGravado"))
                                    End If

                                    If CompNomina.Tables("Percepcion").Columns.Contains("TipoPercepcion") Then
                                        Percepcion.TipoPercepcion = CStr(dRow.Item("TipoPercepcion"))
                                    End If

                                    ' Items are added to PersepcionEntity without a list being
                                    ' created here. The list therefore has to exist once New
                                    ' PercepcionesEntity has run.
                                    .PercepcionesEntity.PersepcionEntity.Add(Percepcion)
                                Next

                            End If

                        End With

                        Return nomina
                    Else
                        Throw New Exception("El archivo no tiene informacion relacionada con el complemento Nomina.")
                    End If


                Else
                    Throw New Exception("No pude obtener acceso a la ruta del xml.")
                End If


            Catch ex As Exception
                ' The stack trace is appended to the message. When ImportXML rethrows, the
                ' caller's message holds both the original text and this trace.
                Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End Function

        ''' <summary>
        ''' Turns a saved 3.2 comprobante and its payroll entity into book rows and writes them.
        ''' Each deduction, perception, overtime entry and incapacity becomes one row carrying the
        ''' shared header columns. For example, 3 deductions and 5 perceptions give 8 rows. Rows are
        ''' only added to an in-memory table until the final Update.
        ''' </summary>
        Private Sub CreateRecibosBookDataSet(Comprobante As cfdv3_2.Comprobante, Nomina As NominaEntity, FilePath As String)


            Try

                ' Rows are built in this dataset's HeaderTable and reach storage only through
                ' Update at the end. An exception before that point leaves no book rows written.
                Dim bOOKDS As New CLS_BookDataset("eRecibos", "1>2")
                Dim recibo As New CLS_BitacoraInfo
                Dim Bitacora As New CLS_BitacoraBAL
                ' The log id is fetched before the log record is saved and is stamped on every row
                ' through FillRowInfo. The rows are then tied to the log by this number.
                Dim IdBitacora As Integer = New CLS_BitacoraBAL().GetNextIdBitacora
                Dim BAL As CLS_ReciboBAL


                ' The comprobante is saved here, before any book row exists, so that its Id and
                ' ComprobanteBookId can be copied into each row. A failure later in this method
                ' does not undo that save or the folio advance that comes with it.
                Dim ComprobanteInfo As CLS_ComprobanteInfo = CType(CreateComprobante(Comprobante, FilePath), CLS_ComprobanteInfo)

                'DEDUCCIONES
                If Nomina.DeduccionesEntity IsNot Nothing AndAlso Nomina.DeduccionesEntity.DeduccionEntity.Count > 0 Then
                    For Each deduccion In Nomina.DeduccionesEntity.DeduccionEntity
                        Dim deduccionRow As DataRow = bOOKDS.HeaderTable.NewRow

                        ' FillRowInfo receives a new detached row, fills every shared column, and
                        ' returns the same row. The loop then writes only the deduction-specific
                        ' columns.
                        deduccionRow = FillRowInfo(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)

                        ' TipoMovimiento tells the row kinds apart in one table: "D" for
                        ' deductions, "P" for perceptions, "H" for overtime and "I" for
                        ' incapacities. The other movement columns keep the "0" defaults set by
                        ' FillRowInfo.
                        deduccionRow("TipoMovimiento") = "D"


                        deduccionRow("TipoPercepcion_Deduccion") = deduccion.TipoDeduccion
                        deduccionRow("Concepto") = deduccion.Concepto
                        deduccionRow("Clave") = deduccion.Clave
                        deduccionRow("ImporteExento") = deduccion.ImporteExento
                        deduccionRow("ImporteGravado") = deduccion.ImporteGravado

                        deduccionRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        deduccionRow("ComprobanteId") = ComprobanteInfo.Id
                        ' Every imported row is written with Procesado set to 1.
                        deduccionRow("Procesado") = 1

                        bOOKDS.HeaderTable.Rows.Add(deduccionRow)
                    Next
                End If

                'PERCEPCIONES
                If Nomina.PercepcionesEntity IsNot Nothing AndAlso Nomina.PercepcionesEntity.PersepcionEntity.Count > 0 Then

                    For Each percepcion As PercepcionEntity In Nomina.PercepcionesEntity.PersepcionEntity

                        Dim percepcionRow As DataRow = bOOKDS.HeaderTable.NewRow

                        percepcionRow = FillRowInfo(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)

                        percepcionRow("TipoMovimiento") = "P"
                        percepcionRow("TipoPercepcion_Deduccion") = percepcion.TipoPercepcion
                        percepcionRow("Concepto") = percepcion.Concepto
                        percepcionRow("Clave") = percepcion.Clave
                        percepcionRow("ImporteExento") = percepcion.ImporteExento
                        percepcionRow("ImporteGravado") = percepcion.ImporteGravado

                        percepcionRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        percepcionRow("ComprobanteId") = ComprobanteInfo.Id
                        percepcionRow("Procesado") = 1

                        bOOKDS.HeaderTable.Rows.Add(percepcionRow)

                    Next

                End If

                'HORASEXTRAS
                If Nomina.HorasExtraEntity IsNot Nothing AndAlso Nomina.HorasExtraEntity.Count > 0 Then


                    For Each horaextra As HoraExtraEntity In Nomina.HorasExtraEntity

                        Dim horaRow As DataRow = bOOKDS.HeaderTable.NewRow

                        horaRow = FillRowInfo(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)
                        ' The overtime columns are written after FillRowInfo has run. Reversing
                        ' the order would leave them at the "0" defaults that FillRowInfo sets.
                        horaRow("TipoMovimiento") = "H"


                        horaRow("DiasHorasExtra") = horaextra.Dias
                        horaRow("HorasExtra") = horaextra.HorasExtra
                        horaRow("ImportePagadoHorasExtra") = horaextra.ImportePagado
                        horaRow("TipoHorasExtra") = horaextra.TipoHoras

                        horaRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        horaRow("ComprobanteId") = ComprobanteInfo.Id
                        horaRow("Procesado") = 1

                        bOOKDS.HeaderTable.Rows.Add(horaRow)

                    Next
                End If

                'INCAPACIDADES
                If Nomina.IncapacidadEntity IsNot Nothing AndAlso Nomina.IncapacidadEntity.Count > 0 Then

                    For Each incapacidad As IncapacidadEntity In Nomina.IncapacidadEntity

                        Dim incapaceRow As DataRow = bOOKDS.HeaderTable.NewRow

                        incapaceRow = FillRowInfo(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)

                        ' The incapacity columns are likewise set after FillRowInfo, which fills
                        ' them with "0" for every other row kind.
                        incapaceRow("TipoMovimiento") = "I"
                        incapaceRow("DescuentoIncapacidad") = incapacidad.Descuento
                        incapaceRow("DiasIncapacidad") = incapacidad.DiasIncapacidad
                        incapaceRow("TipoIncapacidad") = incapacidad.TipoIncapacidad
                        incapaceRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        incapaceRow("ComprobanteId") = ComprobanteInfo.Id
                        incapaceRow("Procesado") = 1


                        bOOKDS.HeaderTable.Rows.Add(incapaceRow)
                    Next
                End If

                ' The log record and the book update happen only when at least one movement row
                ' was built. A receipt with no items still keeps the comprobante saved above.
                If bOOKDS IsNot Nothing AndAlso bOOKDS.HeaderTable.Rows.Count > 0 Then
                    BAL = New CLS_ReciboBAL

                    With recibo
                        .Completo = False
                        .Descripcion = "Importado"
                        .FechaGeneracion = Now.Date
                        .FechaImportacion = Now.Date
                        .HasError = False
                        ' The file name is taken after the last backslash, followed by two spaces.
                        ' For example, "C:\x\r1.xml" gives "Importado-r1.xml  ".
                        .NombreArchivo = "Importado-" & FilePath.Split("\"c).Last & "  "
                        ' NumRecibos and NumRecinosGenerados both hold the length of the array
                        ' GetRFCs returns for the rows just built, and it is computed separately
                        ' for each.
                        .NumRecibos = BAL.GetRFCs(bOOKDS.HeaderTable).Length
                        .NumRecinosGenerados = BAL.GetRFCs(bOOKDS.HeaderTable).Length
                        ' NumRegistros counts every movement row, for example 8 for 3 deductions
                        ' and 5 perceptions.
                        .NumRegistros = bOOKDS.HeaderTable.Rows.Count
                        .Completo = True
                    End With

                    ' The log record is saved before the book rows are written. If Update then
                    ' fails, the log record remains.
                    Bitacora.Save(recibo)

                    bOOKDS.Update()

                End If


            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try


        End Sub

        ''' <summary>
        ''' This overload matches the 3.2 one step for step. It saves through CreateComprobante33
        ''' and seeds rows with FillRowInfo33, which differ in how they read tax, currency, branch
        ''' and receptor data from the 3.3 model.
        ''' </summary>
        Private Sub CreateRecibosBookDataSet(Comprobante As cfdv3_3.Comprobante, Nomina As NominaEntity, FilePath As String)


            Try

                Dim bOOKDS As New CLS_BookDataset("eRecibos", "1>2")
                Dim recibo As New CLS_BitacoraInfo
                Dim Bitacora As New CLS_BitacoraBAL
                Dim IdBitacora As Integer = New CLS_BitacoraBAL().GetNextIdBitacora
                Dim BAL As CLS_ReciboBAL


                ' The result is an Object, and CType casts it to CLS_ComprobanteInfo.
                ' CreateComprobante33 returns that type with Id set from the save.
                Dim ComprobanteInfo As CLS_ComprobanteInfo = CType(CreateComprobante33(Comprobante, FilePath), CLS_ComprobanteInfo)

                'DEDUCCIONES
                If Nomina.DeduccionesEntity IsNot Nothing AndAlso Nomina.DeduccionesEntity.DeduccionEntity.Count > 0 Then
                    For Each deduccion In Nomina.DeduccionesEntity.DeduccionEntity
                        Dim deduccionRow As DataRow = bOOKDS.HeaderTable.NewRow

                        ' FillRowInfo33 fills the shared columns but writes no receptor address,
                        ' because it reads none from the 3.3 model.
                        deduccionRow = FillRowInfo33(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)

                        deduccionRow("TipoMovimiento") = "D"


                        deduccionRow("TipoPercepcion_Deduccion") = deduccion.TipoDeduccion
                        deduccionRow("Concepto") = deduccion.Concepto
                        deduccionRow("Clave") = deduccion.Clave
                        deduccionRow("ImporteExento") = deduccion.ImporteExento
                        deduccionRow("ImporteGravado") = deduccion.ImporteGravado

                        deduccionRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        deduccionRow("ComprobanteId") = ComprobanteInfo.Id
                        deduccionRow("Procesado") = 1

                        bOOKDS.HeaderTable.Rows.Add(deduccionRow)
                    Next
                End If

                'PERCEPCIONES
                If Nomina.PercepcionesEntity IsNot Nothing AndAlso Nomina.PercepcionesEntity.PersepcionEntity.Count > 0 Then

                    For Each percepcion As PercepcionEntity In Nomina.PercepcionesEntity.PersepcionEntity

                        Dim percepcionRow As DataRow = bOOKDS.HeaderTable.NewRow

                        percepcionRow = FillRowInfo33(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)

                        percepcionRow("TipoMovimiento") = "P"
                        percepcionRow("TipoPercepcion_Deduccion") = percepcion.TipoPercepcion
                        percepcionRow("Concepto") = percepcion.Concepto
                        percepcionRow("Clave") = percepcion.Clave
                        percepcionRow("ImporteExento") = percepcion.ImporteExento
                        percepcionRow("ImporteGravado") = percepcion.ImporteGravado

                        percepcionRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        percepcionRow("ComprobanteId") = ComprobanteInfo.Id
                        percepcionRow("Procesado") = 1

                        bOOKDS.HeaderTable.Rows.Add(percepcionRow)

                    Next

                End If

                'HORASEXTRAS
                If Nomina.HorasExtraEntity IsNot Nothing AndAlso Nomina.HorasExtraEntity.Count > 0 Then


                    For Each horaextra As HoraExtraEntity In Nomina.HorasExtraEntity

                        Dim horaRow As DataRow = bOOKDS.HeaderTable.NewRow

                        horaRow = FillRowInfo33(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)
                        ' As in the 3.2 overload, the overtime columns must be set after the
                        ' seeding call, which resets them to "0".
                        horaRow("TipoMovimiento") = "H"


                        horaRow("DiasHorasExtra") = horaextra.Dias
                        horaRow("HorasExtra") = horaextra.HorasExtra
                        horaRow("ImportePagadoHorasExtra") = horaextra.ImportePagado
                        horaRow("TipoHorasExtra") = horaextra.TipoHoras

                        horaRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        horaRow("ComprobanteId") = ComprobanteInfo.Id
                        horaRow("Procesado") = 1

                        bOOKDS.HeaderTable.Rows.Add(horaRow)

                    Next
                End If

                'INCAPACIDADES
                If Nomina.IncapacidadEntity IsNot Nothing AndAlso Nomina.IncapacidadEntity.Count > 0 Then

                    For Each incapacidad As IncapacidadEntity In Nomina.IncapacidadEntity

                        Dim incapaceRow As DataRow = bOOKDS.HeaderTable.NewRow

                        incapaceRow = FillRowInfo33(Comprobante, Nomina, bOOKDS.HeaderTable.NewRow, IdBitacora)

                        incapaceRow("TipoMovimiento") = "I"
                        incapaceRow("DescuentoIncapacidad") = incapacidad.Descuento
                        incapaceRow("DiasIncapacidad") = incapacidad.DiasIncapacidad
                        incapaceRow("TipoIncapacidad") = incapacidad.TipoIncapacidad
                        incapaceRow("ComprobanteBookId") = ComprobanteInfo.ComprobanteBookId
                        incapaceRow("ComprobanteId") = ComprobanteInfo.Id
                        incapaceRow("Procesado") = 1


                        bOOKDS.HeaderTable.Rows.Add(incapaceRow)
                    Next
                End If

                ' The log and book writes are skipped when no movement rows exist. The comprobante
                ' saved above remains either way.
                If bOOKDS IsNot Nothing AndAlso bOOKDS.HeaderTable.Rows.Count > 0 Then
                    BAL = New CLS_ReciboBAL

                    With recibo
                        .Completo = False
                        .Descripcion = "Importado"
                        .FechaGeneracion = Now.Date
                        .FechaImportacion = Now.Date
                        .HasError = False
                        .NombreArchivo = "Importado-" & FilePath.Split("\"c).Last & "  "
                        .NumRecibos = BAL.GetRFCs(bOOKDS.HeaderTable).Length
                        .NumRecinosGenerados = BAL.GetRFCs(bOOKDS.HeaderTable).Length
                        .NumRegistros = bOOKDS.HeaderTable.Rows.Count
                        .Completo = True
                    End With

                    Bitacora.Save(recibo)

                    bOOKDS.Update()

                End If


            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try


        End Sub

        ''' <summary>
        ''' Sets every column shared by the movement rows of one receipt on the given row and
        ''' returns it. The row is not added to any table here. Movement-specific columns are reset
        ''' to "0", so callers must write their own values after this returns.
        ''' </summary>
        Private Function FillRowInfo(Comprobante As cfdv3_2.Comprobante, Nomina As NominaEntity, Row As DataRow, IdBitacora As Integer) As DataRow

            ' With &, a Nothing serie counts as empty text. For example, serie "A" and folio "15"
            ' give "A15", and a missing serie with folio "15" gives "15".
            Row("Series_Folios") = Comprobante.serie & Comprobante.folio
            Row("Serie") = Comprobante.serie
            Row("Sucursal") = 1
            Row("Moneda") = Comprobante.Moneda
            ' IIf evaluates both arms. A missing exchange-rate string is stored as DBNull, while
            ' any present text is stored as written.
            Row("TipodeCambio") = IIf(Comprobante.TipoCambio IsNot Nothing, Comprobante.TipoCambio, DBNull.Value)
            Row("NoControl") = DBNull.Value
            Row("MetodoPago") = Comprobante.metodoDePago
            Row("CondicionesDePago") = Comprobante.condicionesDePago
            Row("FormaPago") = Comprobante.formaDePago
            Row("RFC") = Comprobante.Receptor.rfc
            Row("RazonSocial") = Comprobante.Receptor.nombre


            ' The 3.2 receptor must have a Domicilio node. Each address field is read from it
            ' without a null check.
            Row("Calle") = Comprobante.Receptor.Domicilio.calle
            Row("NoExterior") = Comprobante.Receptor.Domicilio.noExterior
            Row("NoInterior") = Comprobante.Receptor.Domicilio.noInterior
            Row("Referencia") = Comprobante.Receptor.Domicilio.referencia
            Row("Colonia") = Comprobante.Receptor.Domicilio.colonia
            Row("Localidad") = Comprobante.Receptor.Domicilio.localidad
            Row("Municipio") = Comprobante.Receptor.Domicilio.municipio
            Row("Estado") = Comprobante.Receptor.Domicilio.estado
            Row("Pais") = Comprobante.Receptor.Domicilio.pais
            Row("CodigoPostal") = Comprobante.Receptor.Domicilio.codigoPostal

            Row("Email") = DBNull.Value
            ' Val reads digits up to the first character it cannot use and always treats "." as
            ' the decimal point, whatever the culture. For example, "1500.50" gives 1500.5.
            Row("Subtotal") = Val(Comprobante.subTotal)
            Row("IVAImporte") = DBNull.Value


            Row("IdBitacora") = IdBitacora
            Row("ErrorMessage") = "Importado OK"

            Row("Total") = Val(Comprobante.total)

            ' At least one concept is required. The first concept's description becomes the
            ' payment concept of every row for the receipt.
            Row("ConceptoPago") = Comprobante.Conceptos(0).descripcion

            Row("RegistroPatronal") = Nomina.RegistroPatronal
            Row("NumEmpleado") = Nomina.NumEmpleado
            Row("CURP") = Nomina.Curp

            Row("TipoRegimen") = Nomina.TipoRegimen
            Row("NumSeguridadSocial") = Nomina.NumSeguridadSocial
            Row("FechaPago") = Nomina.FechaPago
            Row("FechaInicialPago") = Nomina.FechaInicialPago
            Row("FechaFinalPago") = Nomina.FechaFinalPago
            Row("NumDiasPagados") = Nomina.NumDiasPagados
            Row("Departamento") = Nomina.Departamento
            Row("CLABE") = Nomina.Clabe
            Row("Banco") = Nomina.Banco

            Row("FechaInicioRelLaboral") = Nomina.FechaInicioRelLaboral
            Row("Antiguedad") = Nomina.Antiguedad
            Row("Puesto") = Nomina.Puesto
            Row("TipoContrato") = Nomina.TipoContrato
            Row("TipoJornada") = Nomina.TipoJornada
            Row("PeriodicidadPago") = Nomina.PeriodicidadPago


            ' + joins the values as text as long as both cells hold strings. For example, RFC "R1"
            ' and employee "7" give "R17" followed by the initial and final payment dates, eight
            ' digits each in yyyyMMdd.
            Row("ClaveNomina") = Row("RFC") + Row("NumEmpleado") + Nomina.FechaInicialPago.ToString("yyyyMMdd") + Nomina.FechaFinalPago.ToString("yyyyMMdd")
            Row("SalarioBaseCotApor") = Nomina.SalarioBaseCotApoor
            Row("RiesgoPuesto") = Nomina.RiesgoPuesto
            Row("SalarioDiarioIntegrado") = Nomina.SalarioDiarioIntegrado
            ' These defaults put "0" in the overtime and incapacity columns of every row. The
            ' callers overwrite them only for "H" and "I" rows.
            Row("DiasHorasExtra") = "0"
            Row("HorasExtra") = "0"
            Row("ImportePagadoHorasExtra") = "0"
            Row("HorasExtra") = "0"
            Row("TipoHorasExtra") = "0"
            Row("DescuentoIncapacidad") = "0"
            Row("DiasIncapacidad") = "0"
            Row("TipoIncapacidad") = "0"

            Return Row
        End Function

        ''' <summary>
        ''' Matches FillRowInfo for the 3.3 model, except that no receptor address is written and
        ''' the exchange rate is numeric. A rate of 0 is stored as DBNull.
        ''' </summary>
        Private Function FillRowInfo33(Comprobante As cfdv3_3.Comprobante, Nomina As NominaEntity, Row As DataRow, IdBitacora As Integer) As DataRow

            Row("Series_Folios") = Comprobante.Serie & Comprobante.Folio
            Row("Serie") = Comprobante.Serie
            Row("Sucursal") = 1
            Row("Moneda") = Comprobante.Moneda
            ' TipoCambio is a number here. For example, 1 is stored as 1, while 0 is treated as
            ' absent and stored as DBNull.
            Row("TipodeCambio") = IIf(Comprobante.TipoCambio <> 0, Comprobante.TipoCambio, DBNull.Value)
            Row("NoControl") = DBNull.Value
            Row("MetodoPago") = Comprobante.MetodoPago
            Row("CondicionesDePago") = Comprobante.CondicionesDePago
            Row("FormaPago") = Comprobante.FormaPago
            Row("RFC") = Comprobante.Receptor.Rfc
            Row("RazonSocial") = Comprobante.Receptor.Nombre

            Row("Email") = DBNull.Value
            Row("Subtotal") = Val(Comprobante.SubTotal)
            Row("IVAImporte") = DBNull.Value


            Row("IdBitacora") = IdBitacora
            Row("ErrorMessage") = "Importado OK"

            Row("Total") = Val(Comprobante.Total)

            Row("ConceptoPago") = Comprobante.Conceptos(0).Descripcion

            Row("RegistroPatronal") = Nomina.RegistroPatronal
            Row("NumEmpleado") = Nomina.NumEmpleado
            Row("CURP") = Nomina.Curp

            Row("TipoRegimen") = Nomina.TipoRegimen
            Row("NumSeguridadSocial") = Nomina.NumSeguridadSocial
            Row("FechaPago") = Nomina.FechaPago
            Row("FechaInicialPago") = Nomina.FechaInicialPago
            Row("FechaFinalPago") = Nomina.FechaFinalPago
            Row("NumDiasPagados") = Nomina.NumDiasPagados
            Row("Departamento") = Nomina.Departamento
            Row("CLABE") = Nomina.Clabe
            Row("Banco") = Nomina.Banco

            Row("FechaInicioRelLaboral") = Nomina.FechaInicioRelLaboral
            Row("Antiguedad") = Nomina.Antiguedad
            Row("Puesto") = Nomina.Puesto
            Row("TipoContrato") = Nomina.TipoContrato
            Row("TipoJornada") = Nomina.TipoJornada
            Row("PeriodicidadPago") = Nomina.PeriodicidadPago


            Row("ClaveNomina") = Row("RFC") + Row("NumEmpleado") + Nomina.FechaInicialPago.ToString("yyyyMMdd") + Nomina.FechaFinalPago.ToString("yyyyMMdd")
            Row("SalarioBaseCotApor") = Nomina.SalarioBaseCotApoor
            Row("RiesgoPuesto") = Nomina.RiesgoPuesto
            Row("SalarioDiarioIntegrado") = Nomina.SalarioDiarioIntegrado
            Row("DiasHorasExtra") = "0"
            Row("HorasExtra") = "0"
            Row("ImportePagadoHorasExtra") = "0"
            Row("HorasExtra") = "0"
            Row("TipoHorasExtra") = "0"
            Row("DescuentoIncapacidad") = "0"
            Row("DiasIncapacidad") = "0"
            Row("TipoIncapacidad") = "0"

            Return Row
        End Function

        ''' <summary>
        ''' Saves a 3.2 comprobante and returns it as a CLS_ComprobanteInfo typed as Object. The
        ''' method first fills a CLS_OperacionInfo with header, stamp, branch, party, tax, detail,
        ''' type and series data, and checks that the series is registered. It then builds the
        ''' comprobante record from the raw XML with any Addenda removed, adds the original string
        ''' and saves. Finally it raises the series' next folio when needed. Every failure is
        ''' rethrown with a prefix, message and stack trace.
        ''' </summary>
        Private Function CreateComprobante(ByVal Comprobante As cfdv3_2.Comprobante, ByVal XMLPath As String)

            Try
                ' An empty path or a Nothing comprobante throws one of the two parameter messages
                ' below, before any database access.
                If Not String.IsNullOrEmpty(XMLPath) Then

                    If Not Comprobante Is Nothing Then

                        Dim companiaBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                        Dim iOper As Integer
                        Dim TipoCompInfo As CLS_TipoComprobanteInfo = Nothing

                        ' The connected company's RFC is compared exactly as stored, with no
                        ' upper-casing. This is stricter than GetXmlFileInfo, which upper-cases it
                        ' first.
                        If String.Compare(companiaBAL.GetCompaniaInfo.Rfc, Comprobante.Emisor.rfc) <> 0 Then
                            Throw New Exception("Este comprobante no fue emitido para esta empresa.")
                        End If

                        ' The raw text feeds the fiscal stamp parser and the stored CFDXML.
                        ' GetOriginalString reads the file from disk again on its own.
                        Dim CFDXML As String = EVRERA.BusinessLayer.CLS_FileAccess.ReadTextFile(XMLPath)

                        Dim serieBAL As New Dalvatix.BusinessLayer.CLS_SerieBAL
                        serieBAL.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString

                        ' The IVA total is the sum of all transfer amounts. For example, traslados
                        ' of 160 and 8 give 168. With no Impuestos or no traslados it stays 0.
                        Dim iva As Decimal = 0
                        If Comprobante.Impuestos IsNot Nothing AndAlso Comprobante.Impuestos.Traslados IsNot Nothing AndAlso Comprobante.Impuestos.Traslados.Count > 0 Then
                            For i As Integer = 0 To Comprobante.Impuestos.Traslados.Count - 1
                                iva += Comprobante.Impuestos.Traslados(i).importe
                            Next
                        End If

                        ' Clearing a Nothing serie here means the IIf tests below always take the
                        ' serie branch and pass "" on.
                        If Comprobante.serie Is Nothing Then
                            Comprobante.serie = String.Empty
                        End If
                        Dim oOperacion As New CLS_OperacionInfo
                        With oOperacion
                            .FolioNumber = Comprobante.folio
                            .FolioSerie = IIf(Comprobante.serie IsNot Nothing, Comprobante.serie, "")
                            .FechaFactura = Comprobante.fecha
                            .FormaPago = Comprobante.formaDePago
                            .CondicionesPago = Comprobante.condicionesDePago
                            .MetodoPago = Comprobante.metodoDePago
                            .MotivoDescuento = Comprobante.motivoDescuento
                            ' "PESOS" is only the starting value. A Moneda attribute in the XML
                            ' replaces it a few lines below.
                            .Moneda = "PESOS"

                            Dim fisHand As New CFDLib.Bussines.FacturaHandler
                            ' The UUID and stamp date are taken from the TimbreFiscalDigital
                            ' inside the raw text. NumeroControl and the saved comprobante both
                            ' reuse this UUID.
                            Dim tfdEnt As CFDLib.Entities.TimbreFiscalDigitalEntity = fisHand.GetTimbreFiscalDigital(CFDXML)
                            .UUID = tfdEnt.UUID
                            .FechaTimbrado = tfdEnt.FechaTimbrado


                            If Not Comprobante.Moneda Is Nothing Then .Moneda = Comprobante.Moneda
                            ' Paridad is set only when TipoCambio is present and numeric. If it
                            ' stays 0, the next line sets it to 1. For example, "17.50" gives
                            ' 17.5, and an absent rate gives 1.
                            If Not Comprobante.TipoCambio Is Nothing AndAlso IsNumeric(Comprobante.TipoCambio) Then .Paridad = CDec(Val(Comprobante.TipoCambio))
                            If .Paridad = 0 Then .Paridad = 1
                            .UUID = tfdEnt.UUID

                            .NumeroControl = String.Format("{0}", .UUID)
                            .NumeroOrden = 0
                            .NumeroRemision = 0

                            If Not Comprobante.serie Is Nothing Then .FolioSerie = Comprobante.serie
                            If Not Comprobante.folio Is Nothing Then .FolioNumber = Comprobante.folio

                            .InvoiceDate = Comprobante.fecha


                            ''Sucursal
                            Dim sucursalInfo As New CLS_SurcursalInfo
                            ' The branch address is copied from Emisor.ExpedidoEn, so a 3.2 file
                            ' without that node fails here with a null reference. The resulting
                            ' message reaches the caller.
                            .Sucursal.Nombre = ""
                            .Sucursal.Calle = Comprobante.Emisor.ExpedidoEn.calle
                            .Sucursal.CodigoPostal = Comprobante.Emisor.ExpedidoEn.codigoPostal
                            .Sucursal.Colonia = Comprobante.Emisor.ExpedidoEn.colonia
                            .Sucursal.Estado = Comprobante.Emisor.ExpedidoEn.estado
                            .Sucursal.Localidad = Comprobante.Emisor.ExpedidoEn.localidad
                            .Sucursal.Municipio = Comprobante.Emisor.ExpedidoEn.municipio
                            .Sucursal.NoExterior = Comprobante.Emisor.ExpedidoEn.noExterior
                            .Sucursal.NoInterior = Comprobante.Emisor.ExpedidoEn.noInterior
                            .Sucursal.Pais = Comprobante.Emisor.ExpedidoEn.pais
                            .Sucursal.Referencia = Comprobante.Emisor.ExpedidoEn.referencia


                            ' Every field in this block is assigned again from the Receptor node a
                            ' few lines below. The values that remain are the receptor's.
                            .Receptor.ClaveCliente = ""
                            .Receptor.Rfc = Comprobante.Emisor.rfc
                            .Receptor.NombreComercial = Comprobante.Emisor.nombre
                            .Receptor.RazonSocial = Comprobante.Emisor.nombre
                            .Receptor.DomicilioFical.Calle = Comprobante.Emisor.DomicilioFiscal.calle
                            .Receptor.DomicilioFical.noExterior = Comprobante.Emisor.DomicilioFiscal.noExterior
                            .Receptor.DomicilioFical.noInterior = Comprobante.Emisor.DomicilioFiscal.noInterior
                            .Receptor.DomicilioFical.Referencia = Comprobante.Emisor.DomicilioFiscal.referencia
                            .Receptor.DomicilioFical.Colonia = Comprobante.Emisor.DomicilioFiscal.colonia
                            .Receptor.DomicilioFical.Localidad = Comprobante.Emisor.DomicilioFiscal.localidad
                            .Receptor.DomicilioFical.Municipio = Comprobante.Emisor.DomicilioFiscal.municipio
                            .Receptor.DomicilioFical.Estado = Comprobante.Emisor.DomicilioFiscal.estado
                            .Receptor.DomicilioFical.Pais = Comprobante.Emisor.DomicilioFiscal.pais
                            .Receptor.DomicilioFical.CodigoPostal = Comprobante.Emisor.DomicilioFiscal.codigoPostal
                            .Receptor.Email = ""

                            .EntregarA.NombreComercial = ""
                            .EntregarA.RazonSocial = ""
                            .EntregarA.DomicilioFical.Colonia = ""
                            .EntregarA.DomicilioFical.Estado = ""


                            .Receptor.ClaveCliente = ""
                            .Receptor.Rfc = Comprobante.Receptor.rfc
                            .Receptor.NombreComercial = Comprobante.Receptor.nombre
                            .Receptor.RazonSocial = Comprobante.Receptor.nombre
                            .Receptor.DomicilioFical.Calle = Comprobante.Receptor.Domicilio.calle
                            .Receptor.DomicilioFical.noExterior = Comprobante.Receptor.Domicilio.noExterior
                            .Receptor.DomicilioFical.noInterior = Comprobante.Receptor.Domicilio.noInterior
                            .Receptor.DomicilioFical.Referencia = Comprobante.Receptor.Domicilio.referencia
                            .Receptor.DomicilioFical.Colonia = Comprobante.Receptor.Domicilio.colonia
                            .Receptor.DomicilioFical.Localidad = Comprobante.Receptor.Domicilio.localidad
                            .Receptor.DomicilioFical.Municipio = Comprobante.Receptor.Domicilio.municipio
                            .Receptor.DomicilioFical.Estado = Comprobante.Receptor.Domicilio.estado
                            .Receptor.DomicilioFical.Pais = Comprobante.Receptor.Domicilio.pais
                            .Receptor.DomicilioFical.CodigoPostal = Comprobante.Receptor.Domicilio.codigoPostal
                            .Receptor.Email = ""

                            .EntregarA.NombreComercial = ""
                            .EntregarA.RazonSocial = ""
                            .EntregarA.DomicilioFical.Colonia = ""
                            .EntregarA.DomicilioFical.Estado = ""


                            .Subtotal = Comprobante.subTotal
                            .DescuentoPorciento = 0
                            .DescuentoImporte = Comprobante.descuento

                            If Comprobante.Impuestos IsNot Nothing AndAlso Comprobante.Impuestos.Retenciones IsNot Nothing AndAlso Comprobante.Impuestos.Retenciones.Count > 0 Then

                                For Each retencion As Object In Comprobante.Impuestos.Retenciones
                                    ' Retentions are read late-bound as Object. An impuesto value
                                    ' of 0 adds to IsrRetenido, and any other value adds to
                                    ' IvaRetenido. For example, (0, 100) and (1, 50) give 100 and
                                    ' 50.
                                    If retencion.impuesto = 0 Then
                                        .IsrRetenido += retencion.importe
                                    Else
                                        .IvaRetenido += retencion.importe
                                    End If
                                Next
                            End If

                            If Comprobante.Impuestos IsNot Nothing AndAlso Comprobante.Impuestos.Traslados IsNot Nothing AndAlso Comprobante.Impuestos.Traslados.Count > 0 Then
                                ' Only the first transfer's rate is kept as TasaIva, even when
                                ' several traslados exist.
                                .TasaIva = Comprobante.Impuestos.Traslados(0).tasa
                            End If

                            .TotalIva = iva
                            .TotalImporte = Comprobante.total

                            '''detalle
                            If Comprobante.Conceptos IsNot Nothing AndAlso Comprobante.Conceptos.Count > 0 Then
                                ' Concepts are read late-bound, so their properties are resolved
                                ' at run time by name. A name the model lacks fails here rather
                                ' than at compile time.
                                For Each Concepto As Object In Comprobante.Conceptos
                                    Dim detalle As New CLS_OperacionDetalleInfo

                                    detalle.Cantidad = Concepto.cantidad
                                    detalle.Descripcion = Concepto.descripcion
                                    detalle.Importe = Concepto.importe
                                    detalle.Codigo = Concepto.noIdentificacion
                                    detalle.Unidades = Concepto.unidad
                                    detalle.ValorUnitario = Concepto.valorUnitario

                                    .Detalle.Add(detalle)
                                Next
                            End If


                            '''tipo comprobante
                            Dim TipoComprobanteBAL As New Dalvatix.CLS_TipoComprobanteBAL
                            TipoComprobanteBAL.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString

                            ' The comprobante type is looked up by the key "R". The Descripcion of
                            ' the returned object is then set to "R" before it is attached.
                            TipoCompInfo = TipoComprobanteBAL.GetTipoComprobanteByClave("R")

                            .TipoComprobante = TipoCompInfo
                            .TipoComprobante.Descripcion = "R"


                            ' The series must already be registered, or the import stops with the
                            ' message below. Its BookId becomes the operation's book.
                            .Serie = serieBAL.GetSeriesBySerie(Comprobante.serie)
                            If Not .Serie Is Nothing Then
                                .BookId = .Serie.BookId
                                .IsGenerated = True
                                ' NextFolio only moves forward. For example, with NextFolio 10,
                                ' folio "15" raises it to 15 while folio "8" leaves it at 10. CDbl
                                ' throws on a non-numeric folio.
                                If CDbl(Comprobante.folio) > .Serie.NextFolio Then .Serie.NextFolio = Comprobante.folio
                            Else
                                Throw New Exception(String.Format("No se encuentra registrada la serie {0} en este proyecto", Comprobante.serie))
                            End If
                        End With

                        Dim Comp As New CLS_ComprobanteInfo

                        With Comp

                            .CertificateSerialNumber = Comprobante.noCertificado
                            .CFDXML = CFDXML

                            Dim iIni As Integer
                            Dim iFin As Integer

                            ' An Addenda is cut from the stored XML. The cut runs from the first
                            ' "<Addenda" to just past the last "/Addenda>", which is 9 characters
                            ' long. For example, "x<Addenda>y</Addenda>z" becomes "xz". An opening
                            ' tag with attributes does not match the "<Addenda>" test.
                            If .CFDXML.Contains("<Addenda>") Then
                                iIni = .CFDXML.IndexOf("<Addenda")
                                If .CFDXML.Contains("/Addenda>") Then
                                    iFin = .CFDXML.LastIndexOf("/Addenda>") + 9
                                Else
                                    iFin = .CFDXML.LastIndexOf("Addenda />") + 10
                                End If
                                .CFDXML = .CFDXML.Remove(iIni, iFin - iIni)
                            ' For the prefixed form, the end offset is the 14 characters of
                            ' "/cfdi:Addenda>". The self-closing form is matched by "Addenda />",
                            ' which is 10 characters.
                            ElseIf .CFDXML.Contains("<cfdi:Addenda>") Then
                                iIni = .CFDXML.IndexOf("<cfdi:Addenda")
                                If .CFDXML.Contains("/cfdi:Addenda>") Then
                                    iFin = .CFDXML.LastIndexOf("/cfdi:Addenda>") + 14
                                Else
                                    iFin = .CFDXML.LastIndexOf("Addenda />") + 10
                                End If
                                .CFDXML = .CFDXML.Remove(iIni, iFin - iIni)
                            End If

                            .DigitalSeal = Comprobante.sello

                            Dim rnd As New Random
                            ' Random.Next(1, 999) yields 1 to 998. The number only makes
                            ' GetOriginalString's temporary file names differ between calls within
                            ' the same second.
                            iOper = rnd.Next(1, 999)


                            ' The original string is built from the file on disk, not from the
                            ' Addenda-free text held in CFDXML.
                            .OriginalString = GetOriginalString(XMLPath, iOper)


                            .FechaTimbrado = oOperacion.FechaTimbrado
                            .UUID = oOperacion.UUID
                            .FolioSeries = IIf(Comprobante.serie IsNot Nothing, Comprobante.serie, "")
                            .FolioNumber = Comprobante.folio
                            .Version = Comprobante.version
                            .InvoiceDate = Comprobante.fecha
                            .EmisorRFC = Comprobante.Emisor.rfc
                            .EmisorName = Comprobante.Emisor.nombre
                            .ReceptorRfc = Comprobante.Receptor.rfc
                            .ReceptorName = Comprobante.Receptor.nombre
                            .SubTotal = Comprobante.subTotal
                            .TasaIVA = oOperacion.TasaIva
                            .Iva = Comprobante.Impuestos.totalImpuestosTrasladados
                            .Total = Comprobante.total
                            ' The stored Iva is the transfer sum computed at the start, which
                            ' replaces the total assigned just above.
                            .Iva = iva
                            ' An absent or empty Moneda is stored as "MXN" on the comprobante,
                            ' while the operation above defaults to "PESOS".
                            .Moneda = IIf(Not Comprobante.Moneda Is Nothing AndAlso Comprobante.Moneda <> String.Empty, Comprobante.Moneda, "MXN")
                            .IsCancelled = False
                            .IsSent = False
                            .SerieId = oOperacion.Serie.Id
                            .OperationType = TipoCompInfo.Id


                        End With

                        Dim iRes As Integer


                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        ComprobanteBAL.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString

                        ' Save returns the new record's id, which becomes Comp.Id.
                        ' CreateRecibosBookDataSet copies it into every book row.
                        iRes = ComprobanteBAL.Save(Comp)

                        ' The series folio is written only after the comprobante save has
                        ' succeeded. A failed save leaves the stored next folio unchanged.
                        serieBAL.SetNextFolioTo(oOperacion.Serie, oOperacion.Serie.NextFolio)

                        Comp.Id = iRes

                        Return Comp
                    Else
                        Throw New Exception("No recibí los parámetros para ejecutar esta función.")
                    End If
                Else
                    Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función.")
                End If
            Catch ex As Exception
                ' The message is written to the console and then thrown again with the error text,
                ' a line break and the stack trace.
                Dim sError As String = String.Format("CLS_ImportCFDBAL.ImportCFD: {0} {1} {2}", ex.Message, vbCrLf, ex.StackTrace)
                Console.WriteLine(sError)
                Throw New Exception(sError)
            End Try

        End Function

        ''' <summary>
        ''' Saves a 3.3 comprobante the same way CreateComprobante does for 3.2, with these
        ''' differences. Currency comes straight from the XML. The exchange rate is numeric. The
        ''' branch gets only the postal code from LugarExpedicion, and no fiscal address is copied.
        ''' The Iva total from the document is read only when Impuestos exists.
        ''' </summary>
        Private Function CreateComprobante33(ByVal Comprobante As cfdv3_3.Comprobante, ByVal XMLPath As String)

            Try
                If Not String.IsNullOrEmpty(XMLPath) Then

                    If Not Comprobante Is Nothing Then

                        Dim companiaBAL As New CoreFoundation.eBook.BusinessLayer.DefaultBooks.CLS_CompaniaBAL
                        Dim iOper As Integer
                        Dim TipoCompInfo As CLS_TipoComprobanteInfo = Nothing

                        If String.Compare(companiaBAL.GetCompaniaInfo.Rfc, Comprobante.Emisor.Rfc) <> 0 Then
                            Throw New Exception("Este comprobante no fue emitido para esta empresa.")
                        End If

                        Dim CFDXML As String = EVRERA.BusinessLayer.CLS_FileAccess.ReadTextFile(XMLPath)

                        Dim serieBAL As New Dalvatix.BusinessLayer.CLS_SerieBAL
                        serieBAL.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString

                        Dim iva As Decimal = 0
                        If Comprobante.Impuestos IsNot Nothing AndAlso Comprobante.Impuestos.Traslados IsNot Nothing AndAlso Comprobante.Impuestos.Traslados.Count > 0 Then
                            For i As Integer = 0 To Comprobante.Impuestos.Traslados.Count - 1
                                iva += Comprobante.Impuestos.Traslados(i).Importe
                            Next
                        End If

                        If Comprobante.Serie Is Nothing Then
                            Comprobante.Serie = String.Empty
                        End If
                        Dim oOperacion As New CLS_OperacionInfo
                        With oOperacion
                            .FolioNumber = Comprobante.Folio
                            .FolioSerie = IIf(Comprobante.Serie IsNot Nothing, Comprobante.Serie, "")
                            .FechaFactura = Comprobante.Fecha
                            .FormaPago = Comprobante.FormaPago
                            .CondicionesPago = Comprobante.CondicionesDePago
                            .MetodoPago = Comprobante.MetodoPago
                            ' In 3.3 the operation's currency starts as the XML's Moneda, with no
                            ' "PESOS" default.
                            .Moneda = Comprobante.Moneda

                            Dim fisHand As New CFDLib.Bussines.FacturaHandler
                            Dim tfdEnt As CFDLib.Entities.TimbreFiscalDigitalEntity = fisHand.GetTimbreFiscalDigital(CFDXML)
                            .UUID = tfdEnt.UUID
                            .FechaTimbrado = tfdEnt.FechaTimbrado


                            If Not Comprobante.Moneda Is Nothing Then .Moneda = Comprobante.Moneda
                            ' A TipoCambio of 0 leaves Paridad at 0, which the next line turns
                            ' into 1. For example, a rate of 19.2 gives a parity of 19.2.
                            If Comprobante.TipoCambio <> 0 AndAlso IsNumeric(Comprobante.TipoCambio) Then .Paridad = CDec(Val(Comprobante.TipoCambio))
                            If .Paridad = 0 Then .Paridad = 1
                            .UUID = tfdEnt.UUID

                            .NumeroControl = String.Format("{0}", .UUID)
                            .NumeroOrden = 0
                            .NumeroRemision = 0

                            If Not Comprobante.Serie Is Nothing Then .FolioSerie = Comprobante.Serie
                            If Not Comprobante.Folio Is Nothing Then .FolioNumber = Comprobante.Folio

                            .InvoiceDate = Comprobante.Fecha


                            ''Sucursal
                            Dim sucursalInfo As New CLS_SurcursalInfo
                            .Sucursal.Nombre = ""
                            ' A 3.3 comprobante has no ExpedidoEn node, so the branch keeps only
                            ' the expedition postal code.
                            .Sucursal.CodigoPostal = Comprobante.LugarExpedicion

                            .Receptor.ClaveCliente = ""
                            .Receptor.Rfc = Comprobante.Emisor.Rfc
                            .Receptor.NombreComercial = Comprobante.Emisor.Nombre
                            .Receptor.RazonSocial = Comprobante.Emisor.Nombre
                            .Receptor.Email = ""

                            .EntregarA.NombreComercial = ""
                            .EntregarA.RazonSocial = ""
                            .EntregarA.DomicilioFical.Colonia = ""
                            .EntregarA.DomicilioFical.Estado = ""


                            .Receptor.ClaveCliente = ""
                            .Receptor.Rfc = Comprobante.Receptor.Rfc
                            .Receptor.NombreComercial = Comprobante.Receptor.Nombre
                            .Receptor.RazonSocial = Comprobante.Receptor.Nombre
                            .Receptor.Email = ""

                            .EntregarA.NombreComercial = ""
                            .EntregarA.RazonSocial = ""
                            .EntregarA.DomicilioFical.Colonia = ""
                            .EntregarA.DomicilioFical.Estado = ""


                            .Subtotal = Comprobante.SubTotal
                            .DescuentoPorciento = 0
                            .DescuentoImporte = Comprobante.Descuento

                            If Comprobante.Impuestos IsNot Nothing AndAlso Comprobante.Impuestos.Retenciones IsNot Nothing AndAlso Comprobante.Impuestos.Retenciones.Count > 0 Then

                                For Each retencion As Object In Comprobante.Impuestos.Retenciones
                                    If retencion.impuesto = 0 Then
                                        .IsrRetenido += retencion.importe
                                    Else
                                        .IvaRetenido += retencion.importe
                                    End If
                                Next
                            End If

                            If Comprobante.Impuestos IsNot Nothing AndAlso Comprobante.Impuestos.Traslados IsNot Nothing AndAlso Comprobante.Impuestos.Traslados.Count > 0 Then
                            End If

                            .TotalIva = iva
                            .TotalImporte = Comprobante.Total

                            '''detalle
                            If Comprobante.Conceptos IsNot Nothing AndAlso Comprobante.Conceptos.Count > 0 Then
                                For Each Concepto As Object In Comprobante.Conceptos
                                    Dim detalle As New CLS_OperacionDetalleInfo

                                    detalle.Cantidad = Concepto.cantidad
                                    detalle.Descripcion = Concepto.descripcion
                                    detalle.Importe = Concepto.importe
                                    detalle.Codigo = Concepto.noIdentificacion
                                    detalle.Unidades = Concepto.unidad
                                    detalle.ValorUnitario = Concepto.valorUnitario

                                    .Detalle.Add(detalle)
                                Next
                            End If


                            '''tipo comprobante
                            Dim TipoComprobanteBAL As New Dalvatix.CLS_TipoComprobanteBAL
                            TipoComprobanteBAL.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString

                            TipoCompInfo = TipoComprobanteBAL.GetTipoComprobanteByClave("R")

                            .TipoComprobante = TipoCompInfo
                            .TipoComprobante.Descripcion = "R"


                            .Serie = serieBAL.GetSeriesBySerie(Comprobante.Serie)
                            If Not .Serie Is Nothing Then
                                .BookId = .Serie.BookId
                                .IsGenerated = True
                                ' This follows the 3.2 rule: NextFolio rises to the folio only
                                ' when the folio is larger, and a folio that CDbl cannot parse
                                ' throws.
                                If CDbl(Comprobante.Folio) > .Serie.NextFolio Then .Serie.NextFolio = Comprobante.Folio
                            Else
                                Throw New Exception(String.Format("No se encuentra registrada la serie {0} en este proyecto", Comprobante.Serie))
                            End If
                        End With

                        Dim Comp As New CLS_ComprobanteInfo

                        With Comp

                            .CertificateSerialNumber = Comprobante.NoCertificado
                            .CFDXML = CFDXML

                            Dim iIni As Integer
                            Dim iFin As Integer

                            ' Addenda removal works exactly as in CreateComprobante. The cut runs
                            ' from the opening tag to just past the last closing tag.
                            If .CFDXML.Contains("<Addenda>") Then
                                iIni = .CFDXML.IndexOf("<Addenda")
                                If .CFDXML.Contains("/Addenda>") Then
                                    iFin = .CFDXML.LastIndexOf("/Addenda>") + 9
                                Else
                                    iFin = .CFDXML.LastIndexOf("Addenda />") + 10
                                End If
                                .CFDXML = .CFDXML.Remove(iIni, iFin - iIni)
                            ElseIf .CFDXML.Contains("<cfdi:Addenda>") Then
                                iIni = .CFDXML.IndexOf("<cfdi:Addenda")
                                If .CFDXML.Contains("/cfdi:Addenda>") Then
                                    iFin = .CFDXML.LastIndexOf("/cfdi:Addenda>") + 14
                                Else
                                    iFin = .CFDXML.LastIndexOf("Addenda />") + 10
                                End If
                                .CFDXML = .CFDXML.Remove(iIni, iFin - iIni)
                            End If

                            .DigitalSeal = Comprobante.Sello

                            Dim rnd As New Random
                            iOper = rnd.Next(1, 999)


                            ' For a 3.3 file, GetOriginalString returns the result of
                            ' CLS_SelloDigitalBAL.CadenaOriginal before any temporary file is
                            ' written.
                            .OriginalString = GetOriginalString(XMLPath, iOper)


                            .FechaTimbrado = oOperacion.FechaTimbrado
                            .UUID = oOperacion.UUID
                            .FolioSeries = IIf(Comprobante.Serie IsNot Nothing, Comprobante.Serie, "")
                            .FolioNumber = Comprobante.Folio
                            .Version = Comprobante.Version
                            .InvoiceDate = Comprobante.Fecha
                            .EmisorRFC = Comprobante.Emisor.Rfc
                            .EmisorName = Comprobante.Emisor.Nombre
                            .ReceptorRfc = Comprobante.Receptor.Rfc
                            .ReceptorName = Comprobante.Receptor.Nombre
                            .SubTotal = Comprobante.SubTotal
                            .TasaIVA = oOperacion.TasaIva
                            ' The null test lets files without Impuestos through. Iva is then
                            ' replaced by the transfer sum a few lines below.
                            If Comprobante.Impuestos IsNot Nothing Then .Iva = Comprobante.Impuestos.TotalImpuestosTrasladados
                            .Total = Comprobante.Total
                            .Iva = iva
                            .Moneda = IIf(Not Comprobante.Moneda Is Nothing AndAlso Comprobante.Moneda <> String.Empty, Comprobante.Moneda, "MXN")
                            .IsCancelled = False
                            .IsSent = False
                            .SerieId = oOperacion.Serie.Id
                            .OperationType = TipoCompInfo.Id


                        End With

                        Dim iRes As Integer


                        Dim ComprobanteBAL As New CLS_ComprobanteBAL
                        ComprobanteBAL.ConnectionString = EVRERA.GLOBAL.CONFIG.SystemConnectionString

                        iRes = ComprobanteBAL.Save(Comp)

                        serieBAL.SetNextFolioTo(oOperacion.Serie, oOperacion.Serie.NextFolio)

                        Comp.Id = iRes

                        Return Comp
                    Else
                        Throw New Exception("No recibí los parámetros para ejecutar esta función.")
                    End If
                Else
                    Throw New Exception("No recibí los parámetros necesarios para ejecutar esta función.")
                End If
            Catch ex As Exception
                Dim sError As String = String.Format("CLS_ImportCFDBAL.ImportCFD: {0} {1} {2}", ex.Message, vbCrLf, ex.StackTrace)
                Console.WriteLine(sError)
                Throw New Exception(sError)
            End Try

        End Function

        ''' <summary>
        ''' Builds the original string of a 3.2 file by writing the 3.2 XSLT resource and an output
        ''' file into eFactTMP, transforming the XML, and reading the result back. Neither temp file
        ''' is deleted here. A 3.3 file takes CLS_SelloDigitalBAL.CadenaOriginal instead.
        ''' </summary>
        Private Function GetOriginalString(ByVal XMLPath As String, numrnd As Integer) As String

            ''NO MOVER ''

            Dim XML As String
            ' The temporary folder sits under the process's current directory, so its location
            ' depends on where the program was started.
            Dim DirTmp As String = System.IO.Path.Combine(Environment.CurrentDirectory, "eFactTMP")


            Dim XSLT As String, tOriginalString As String, TXT As String

            Try

                Dim xPathDoc As Xml.XPath.XPathDocument
                Dim MyStream As IO.Stream
                Dim XSLCT As Xsl.XslCompiledTransform
                Dim XmlTW As Xml.XmlTextWriter
                Dim TFDV As String
                Dim xmlDoc As XmlDocument

                If Not String.IsNullOrEmpty(XMLPath) AndAlso IO.File.Exists(XMLPath) Then

                    ' The file is read as UTF-8 first. If the text contains the replacement
                    ' character that the decoder puts in place of invalid bytes, it is read again
                    ' with the system default encoding.
                    Using sr As New IO.StreamReader(XMLPath, System.Text.Encoding.UTF8)
                        XML = sr.ReadToEnd()
                    End Using

                    If InStr(XML, "�") Then
                        Using sr As New IO.StreamReader(XMLPath, System.Text.Encoding.Default)
                            XML = sr.ReadToEnd()
                        End Using
                    End If
                Else
                    Throw New Exception("Archivo especificado incorrecto.")
                End If


                xmlDoc = New Xml.XmlDocument
                ' With no resolver, LoadXml does not fetch external DTDs or entities while parsing
                ' the invoice.
                xmlDoc.XmlResolver = Nothing

                xmlDoc.LoadXml(XML)

                Dim facHandl As New FacturaHandler

                TFDV = facHandl.GetDocumentAttribute(xmlDoc, "version")
                ' A CFDI 3.3 names its version "Version", and no 3.3 stylesheet ships: its original
                ' string follows the 3.3 rule the issuing uses. The stylesheet below is the 3.2 one.
                If facHandl.GetDocumentAttribute(xmlDoc, "Version") = "3.3" Then Return CLS_SelloDigitalBAL.CadenaOriginal(XDocument.Parse(XML).Root)
                ' The folder is created on first use, and later calls reuse it.
                If Not System.IO.Directory.Exists(DirTmp) Then

                    System.IO.Directory.CreateDirectory(DirTmp)

                End If

                ' The name joins "cadena", a 14-digit timestamp in yyyyMMddHHmmss and the random
                ' number. For example, numrnd 42 gives "cadena" followed by the timestamp and
                ' "42.xslt". Two calls in the same second collide only if they draw the same
                ' number.
                XSLT = System.IO.Path.Combine(DirTmp, String.Format("cadena{0}{1}.xslt", Format(Now, "yyyyMMddHHmmss"), numrnd))
                EVRERA.BusinessLayer.CLS_FileAccess.WriteTextFile(XSLT, My.Resources.cadenaoriginal_3_2)

                TXT = System.IO.Path.Combine(DirTmp, String.Format("cadoriginal{0}{1}.txt", Format(Now, "yyyyMMddHHmmss"), numrnd))
                ' The XML text, already decoded, is turned back into UTF-8 bytes so the reader
                ' sees one fixed encoding whichever decoding was used above.
                MyStream = New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(XML))

                'Abrimos el XML que contiene la Factura
                Dim readerSettings As New XmlReaderSettings
                ' DTDs are ignored and no resolver is set, so the transform input never loads
                ' external content.
                readerSettings.DtdProcessing = DtdProcessing.Ignore
                readerSettings.XmlResolver = Nothing
                xPathDoc = New Xml.XPath.XPathDocument(XmlReader.Create(MyStream, readerSettings))


                'Abrimos el XSLT que contiene las condiciones de extración de datos para generar la cadena original
                XSLCT = New Xsl.XslCompiledTransform

                'Creamos el documento donde almacenaremos la cadena original de la factura
                XmlTW = New System.Xml.XmlTextWriter(TXT, System.Text.Encoding.UTF8)

                'Cargamos en memoria los datos para aplicar la transformación
                XSLCT.Load(XSLT)

                'Aplicamos la transformación que se genera en la cadena original a la factura original
                XSLCT.Transform(xPathDoc, Nothing, XmlTW)
                ' Closing the writer flushes the transform output to disk. ReadTextFile reads the
                ' file right after, so it must be complete by then.
                XmlTW.Close()
                'Leemos la factura ya con la cadena original para almacenarla en memoria 
                tOriginalString = CadenaEscape(ReadTextFile(TXT))
                ' ReadTextFile collapses repeated spaces and CadenaEscape turns entities back into
                ' characters. The cleaned string is then written over the output file and
                ' returned.
                EVRERA.BusinessLayer.CLS_FileAccess.WriteFile(TXT, New System.Text.UTF8Encoding().GetBytes(tOriginalString))

                Return tOriginalString

            Catch ex As Exception
                ' The message is written to the console and thrown again with this prefix.
                ' CreateComprobante then adds its own prefix and stack trace.
                Dim serror As String = String.Format("CLS_ComprobanteBAL.GetOriginalString: {0}", ex.Message)
                Console.WriteLine(serror)
                Throw New Exception(serror)
            End Try
        End Function

        ''' <summary>
        ''' Reads a text file as UTF-8, falling back to the system default encoding when the
        ''' replacement character appears. It then normalises the spacing. A missing or empty path
        ''' throws "Archivo especificado incorrecto." with a prefix.
        ''' </summary>
        Function ReadTextFile(ByVal FileName As String, Optional ByVal Encoding As System.Text.Encoding = Nothing) As String

            Dim xmlString As String

            Try

                If Not String.IsNullOrEmpty(FileName) AndAlso IO.File.Exists(FileName) Then
                    Using sr As New IO.StreamReader(FileName, System.Text.Encoding.UTF8)
                        xmlString = sr.ReadToEnd()
                    End Using

                    If InStr(xmlString, "�") Then
                        Using sr As New IO.StreamReader(FileName, System.Text.Encoding.Default)
                            xmlString = sr.ReadToEnd()
                        End Using
                    End If

                    ' Each pass replaces pairs of spaces, so runs shrink over several passes. For
                    ' example, five spaces become three, then two, then one. A single space is
                    ' never touched.
                    While xmlString.Contains("  ")
                        xmlString = xmlString.Replace("  ", " ")
                    End While

                    ' A space on both sides of a quote loses the leading one. For example, a " b
                    ' becomes a" b, and the loop repeats until no such pattern remains.
                    While xmlString.Contains(" "" ")
                        xmlString = xmlString.Replace(" "" ", """ ")
                    End While

                    Return xmlString
                Else
                    Throw New Exception("Archivo especificado incorrecto.")
                End If

            Catch ex As Exception
                Dim sError As String = String.Format("CLS_FileAccess.ReadTextFile: {0}", ex.Message)
                Throw New Exception(sError)
            End Try
        End Function

        ''' <summary>
        ''' Turns the five XML entities back into characters. &amp;amp; is replaced before &amp;lt;
        ''' and &amp;gt;, so "&amp;amp;lt;" first becomes "&amp;lt;" and then "&lt;".
        ''' </summary>
        Private Function CadenaEscape(ByVal Cadena As String) As String

            Dim newCadena As String

            newCadena = Cadena
            newCadena = Replace(newCadena, "&apos;", "'")
            newCadena = Replace(newCadena, "&quot;", """")
            newCadena = Replace(newCadena, "&amp;", "&")
            newCadena = Replace(newCadena, "&lt;", "<")
            newCadena = Replace(newCadena, "&gt;", ">")

            Return newCadena

        End Function

    End Class
End Namespace
