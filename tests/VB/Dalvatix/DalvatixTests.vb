Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports OperacionBAL = LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_OperacionBAL

''' <summary>
''' The Dalvatix business layer against the SQL Server stand-in, the SAT FTP lists and the SMTP sink
''' (scripts/common.sh). One collection: these tests share the Dalvatix books.
''' </summary>
<Collection("Dalvatix")>
Public Class DalvatixTests

    ''' <summary>
    ''' Unique text for this test's series and serial numbers (the databases live through a run).
    ''' </summary>
    Private ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one. The configuration
    ''' is assigned and read before anything else because later calls take the connection string
    ''' from [GLOBAL].CONFIG. The login "prueba" is the acting user until a test replaces gUsuario.
    ''' VerifyDataBase then runs on that configuration.
    ''' </summary>
    Public Sub New()
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "prueba"}
        MOD_Funciones.VerifyDataBase()
    End Sub

    ''' <summary>
    ''' A series as the series book editor stores it, with its operation book and voucher type.
    ''' </summary>
    Friend Shared Function NewSerie(ByVal serie As String, ByVal operationBook As Integer, Optional ByVal operationType As Integer = 1) As CLS_SerieInfo
        ' The "eFacturas" structure is verified before the insert so that eFact_Folios exists on a
        ' fresh database. The Boolean passed in is not read afterwards.
        Dim bal As New CLS_SerieBAL
        Dim result As Boolean
        Call New CLS_Book().VerifyBookStruct(bal.GetSeriesBookStructure("eFacturas"), result)
        ' The folio range is 1 to 1000 with NextFolio 7, so a fresh series reads back 7, as the
        ' first test checks. RestartSeries later sets it to 1. BookId ties the series to the book
        ' that will hold its operations.
        Functions.InsertinBook("eFact_Folios", New List(Of CLS_FieldValues) From {
            New CLS_FieldValues("Rfc", "AAA010101AAA"), New CLS_FieldValues("Serie", serie), New CLS_FieldValues("FirstFolio", 1),
            New CLS_FieldValues("LastFolio", 1000), New CLS_FieldValues("NextFolio", 7), New CLS_FieldValues("BookId", operationBook),
            New CLS_FieldValues("OperationType", operationType)}, Nothing)
        ' The series is read back by its text, so the caller receives the stored Id that the later
        ' lookups use.
        Return bal.GetSeriesBySerie(serie)
    End Function

    ''' <summary>
    ''' The id is looked up by book name on every call rather than cached.
    ''' </summary>
    Private Shared Function OperationBookId() As Integer
        Return New CLS_Book().GetId("eFact_Operaciones")
    End Function

    ''' <summary>
    ''' The fixed date of 15 March 2024 at 10:30 drives the day and year/month lookups in the
    ''' voucher test. Totals are 100 + 16 = 116. Each call makes a fresh UUID. With Tag "ABCD1234"
    ''' and folio 41, the XML is &lt;cfdi:Comprobante Serie="ABCD1234" Folio="41" /&gt;.
    ''' </summary>
    Private Shared Function Comprobante(ByVal serie As String, ByVal folio As Integer) As CLS_ComprobanteInfo
        Return New CLS_ComprobanteInfo With {.FolioSeries = serie, .FolioNumber = folio, .InvoiceDate = New Date(2024, 3, 15, 10, 30, 0), .ReceptorRfc = "XAXX010101000",
                                             .ReceptorName = "Cliente", .SubTotal = 100D, .Iva = 16D, .Total = 116D, .UUID = Guid.NewGuid().ToString(),
                                             .CFDXML = "<cfdi:Comprobante Serie=""" & serie & """ Folio=""" & folio & """ />", .Email = "cliente@example.com"}
    End Function

    <Fact>
    Public Sub SeriesAndActiveCertificateAreSavedAndReadBack()
        ' The series takes this test's Tag, so its rows can be told apart from those left by
        ' earlier runs.
        Dim serie As CLS_SerieInfo = NewSerie(Tag, OperationBookId())
        Assert.Equal(7L, serie.NextFolio)
        Assert.Equal(Tag, New CLS_SerieBAL().GetSerie(CObj(serie.Id)).Serie)
        Assert.Contains(New CLS_SerieBAL().GetSeries(), Function(s) s.Serie = Tag)
        ' The table form must carry the same BookId that the series was created with.
        Assert.Contains(New CLS_SerieBAL().GetSeriesTable().Rows.Cast(Of DataRow)(), Function(r) r("Serie").ToString() = Tag AndAlso CInt(r("BookId")) = OperationBookId())
        ' An unknown series yields Nothing rather than an exception.
        Assert.Null(New CLS_SerieBAL().GetSeriesBySerie("NOEXISTE"))

        ' The certificate is valid from one minute ago until three years from today, so Now falls
        ' inside its window.
        Dim cert As New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", "AAA010101AAA"), New CLS_FieldValues("SerialNumber", Tag),
            New CLS_FieldValues("ValidFrom", Now.AddMinutes(-1)), New CLS_FieldValues("ValidTo", Today.AddYears(3)), New CLS_FieldValues("IsActive", True)}
        Functions.InsertinBook("eFact_Certificados", cert, Nothing)
        ' Looking up the active certificate at Now must return the one just inserted, with its end
        ' date intact.
        Dim active As CLS_CertificadoInfo = New CLS_CertificadoBAL().GetCertificadoActivo(Now)
        Assert.Equal(Tag, active.SerialNumber)
        Assert.Equal(Today.AddYears(3), active.ValidTo)
        ' Before the certificate was issued there is none in use.
        Assert.NotEqual(Tag, New CLS_CertificadoBAL().GetCertificadoActivo(Now.AddMinutes(-2))?.SerialNumber)
    End Sub

    <Fact>
    Public Sub CertificateIsLoadedFromItsFilesAndItsKeyMustOpen()
        ' The folder name uses the Tag so that runs do not collide in the temporary directory.
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "csd" & Tag)).FullName
        ' The RFC is "EPR", the first six Tag characters and "AB1", which makes twelve characters,
        ' the same length as "AAA010101AAA".
        Dim made As New TestCertificate(folder, "EPR" & Tag.Substring(0, 6) & "AB1")
        Dim bal As New CLS_CertificadoBAL
        ' A wrong password does not open the key: nothing is stored.
        Assert.Contains("contraseña", Assert.Throws(Of Exception)(Function() bal.LoadCertificate(made.CertificateFile, made.KeyFile, "otra")).Message)
        Assert.NotEqual(made.SerialNumber, bal.GetCertificadoActivo(Now)?.SerialNumber)

        ' With the right password the certificate is stored and becomes the active one at Now.
        Dim loaded As CLS_CertificadoInfo = bal.LoadCertificate(made.CertificateFile, made.KeyFile, TestCertificate.Password)
        Assert.Equal(made.SerialNumber, loaded.SerialNumber)
        Assert.Equal("EPR" & Tag.Substring(0, 6) & "AB1", loaded.Rfc)
        Assert.Equal(made.SerialNumber, bal.GetCertificadoActivo(Now).SerialNumber)
        ' The key is returned as PEM bytes, so its ASCII text carries the "PRIVATE KEY" marker.
        Assert.Contains("PRIVATE KEY", Text.Encoding.ASCII.GetString(bal.PrivateKeyPem(loaded)))
        ' Another certificate's key does not belong to it.
        Dim other As New TestCertificate(folder, "OTR010101AB1")
        ' The other certificate has a different RFC, so pairing its key with the first certificate
        ' must be refused.
        Assert.Contains("no corresponde", Assert.Throws(Of Exception)(Function() bal.LoadCertificate(made.CertificateFile, other.KeyFile, TestCertificate.Password)).Message)
        TestCertificate.Deactivate(folder)
        IO.Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ComprobanteIsSavedAndFoundBySerieFolio()
        Dim bal As New CLS_ComprobanteBAL
        Dim info As CLS_ComprobanteInfo = Comprobante(Tag, 41)
        Dim id As Integer = bal.Save(info)
        Assert.True(id > 0)

        ' The folio is given as text here and as an integer in the check for folio 42 below.
        Dim found As CLS_ComprobanteInfo = bal.GetComprobanteBySerieFolio(Tag, "41")
        Assert.Equal(id, found.Id)
        Assert.Equal(116D, found.Total)
        Assert.Equal("XAXX010101000", found.ReceptorRfc)
        ' A lookup by Id needs the voucher's book id as well.
        Assert.Equal(id, bal.GetComprobante(New CLS_ComprobanteInfo With {.Id = id, .ComprobanteBookId = found.ComprobanteBookId}).Id)
        Assert.Equal(id, bal.GetComprobante(info.UUID).Id)
        ' Only the day is compared, so 15 March matches despite the stored 10:30 time, and 16
        ' March finds nothing.
        Assert.Equal(id, bal.GetComprobanteBySerieFolioFecha(Tag, 41, New Date(2024, 3, 15)).Id)
        Assert.Null(bal.GetComprobanteBySerieFolioFecha(Tag, 41, New Date(2024, 3, 16)))
        Assert.Null(bal.GetComprobanteBySerieFolio(Tag, 42))
        ' The emitted table for 2024/03 lists the voucher, with its id in NUM_DOC.
        Assert.Contains(bal.GetComprobantesEmitidosTable(2024, 3).Rows.Cast(Of DataRow)(), Function(r) CInt(r("NUM_DOC")) = id AndAlso CInt(r("BookId")) = found.ComprobanteBookId)
        ' A freshly saved voucher is pending mailing until its sent status is stored.
        Assert.Contains(bal.GetComprobantesPendientesEnvioTable().Rows.Cast(Of DataRow)(), Function(r) CInt(r("NUM_DOC")) = id)

        ' Paying and recording the mailing change the stored voucher.
        Assert.Equal(1, bal.PagaComprobante(found))
        ' IsSent is set on the object first because SetStatusEnvio stores the value the object
        ' carries.
        found.IsSent = True
        bal.SetStatusEnvio(found)
        ' The voucher is re-read to prove that the payment was persisted and not just held on the
        ' object.
        Dim read As CLS_ComprobanteInfo = bal.GetComprobante(found)
        Assert.True(read.IsPaid)
        Assert.DoesNotContain(bal.GetComprobantesPendientesEnvioTable().Rows.Cast(Of DataRow)(), Function(r) CInt(r("NUM_DOC")) = id)
    End Sub

    <Fact>
    Public Sub OperationIsSavedInItsSeriesBookWithItsLines()
        Dim serie As CLS_SerieInfo = NewSerie(Tag, OperationBookId())
        ' The single detail line holds 2 × 25 = 50. The header totals are 50 and 58, and they are
        ' not recomputed by this test.
        Dim op As New CLS_OperacionInfo With {.FechaFactura = Today, .Subtotal = 50D, .TotalImporte = 58D}
        op.Receptor.Rfc = "XEXX010101000"
        op.Receptor.DomicilioFical.Calle = "Reforma"
        op.Detalle.Add(New CLS_OperacionDetalleInfo With {.Cantidad = 2, .ValorUnitario = 25, .Importe = 50, .Descripcion = "Servicio", .Identificacion = "S1"})
        ' The returned id is what GetOperacion needs, together with the same series.
        Dim id As Integer = New OperacionBAL().Save(serie, op)

        Dim read As CLS_OperacionInfo = New OperacionBAL().GetOperacion(serie, id)
        Assert.Equal(Tag, read.FolioSerie)
        Assert.Equal("XEXX010101000", read.Receptor.Rfc)
        Assert.Equal("Reforma", read.Receptor.DomicilioFical.Calle)
        Assert.Equal(58D, read.TotalImporte)
        Assert.Equal("Servicio", Assert.Single(read.Detalle).Descripcion)

        ' Rebuilding from the voucher sets the unit value of the lines with that code.
        Assert.Equal(1, New CLS_ComprobanteBAL().ReconstruirPrefactura(serie.BookId, 30D, "S1", id))
        Assert.Equal(60D, New OperacionBAL().GetOperacion(serie, id).Detalle(0).Importe)
        ' No line has code "OTRO", so nothing changes and 0 is returned.
        Assert.Equal(0, New CLS_ComprobanteBAL().ReconstruirPrefactura(serie.BookId, 30D, "OTRO", id))

        ' A series without an operation book cannot take operations.
        Assert.Throws(Of Exception)(Sub() Call New OperacionBAL().Save(New CLS_SerieInfo With {.Serie = "X"}, New CLS_OperacionInfo))
    End Sub

    <Fact>
    Public Sub RestartSeriesEmptiesPreInvoicesAndIssuedVouchersAndStartsFoliosAtOne()
        ' One operation and one voucher (folio 7) are stored first, so the restart has rows to
        ' remove.
        Dim serie As CLS_SerieInfo = NewSerie(Tag, OperationBookId())
        Call New OperacionBAL().Save(serie, New CLS_OperacionInfo With {.FechaFactura = Today})
        Call New CLS_ComprobanteBAL().Save(Comprobante(Tag, 7))

        ' RestartSeries works on the whole shared books, not just this Tag. The counts below
        ' expect zero rows in total.
        Call New CLS_SerieBAL().RestartSeries()

        ' Physical table names are read from the master, so the SQL counts follow whatever names
        ' the books were given.
        Dim operations As String = New CLS_MAESTRA().GetHeaderTableName("eFact_Operaciones")
        Dim issued As String = New CLS_MAESTRA().GetHeaderTableName("eFact_Cfds")
        Dim cs As String = [GLOBAL].CONFIG.SystemConnectionString
        Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & operations, cs)))
        Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & issued, cs)))
        ' The folio counter kept in dbconf_bloq for eFact_Cfds restarts at 1.
        Assert.Equal("1", SqlHelper.ExecuteScalar("SELECT fol_act FROM dbconf_bloq WHERE des_bloq = 'eFact_Cfds'", cs).ToString())
        ' The series' NextFolio goes from 7 back to 1.
        Assert.Equal(1L, New CLS_SerieBAL().GetSeriesBySerie(Tag).NextFolio)
        ' The series themselves stay.
        Assert.NotNull(New CLS_SerieBAL().GetSeriesBySerie(Tag))
        ' After the restart, the first operation saved in the series gets id 1.
        Assert.Equal(1, New OperacionBAL().Save(serie, New CLS_OperacionInfo With {.FechaFactura = Today}))
    End Sub

    <Fact>
    Public Sub CertificatesDownloadedFromTheSatListMarkTheCompanysCertificates()
        ' The SAT_FTP_DIR environment variable gives the folder from which the SAT lists are
        ' downloaded.
        Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SAT_FTP_DIR"), "agti_servicio_ftp", "verifica_comprobante_ftp")
        ' This is a pipe-separated list with a header row. Serial Tag02 has status A and Tag03 has
        ' status R, and both are valid from 2020 to 2030.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "CSD.txt"), {
            "no_serie|fec_inicial_cert|fec_final_cert|RFC|edo_certificado",
            Tag & "02|2020-01-01 00:00:00|2030-01-01 00:00:00|BBB020202BBB|A",
            Tag & "03|2020-01-01 00:00:00|2030-01-01 00:00:00|BBB020202BBB|R"})
        ' Only Tag02 is stored as the company's own certificate, and it starts out inactive.
        Functions.InsertinBook("eFact_Certificados", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Rfc", "BBB020202BBB"),
            New CLS_FieldValues("SerialNumber", Tag & "02"), New CLS_FieldValues("IsActive", False)}, Nothing)

        Dim bal As New CLS_CertificadoBAL
        Assert.True(bal.DownloadCertificatesFromSAT())

        ' Tag02 is valid now. Tag03 is refused because of its R status. Tag02 is refused on 1
        ' January 2031, after its 2030 end date.
        Assert.True(bal.CertificateIsValidForSAT("BBB020202BBB", Tag & "02", Now))
        Assert.False(bal.CertificateIsValidForSAT("BBB020202BBB", Tag & "03", Now))
        Assert.False(bal.CertificateIsValidForSAT("BBB020202BBB", Tag & "02", New Date(2031, 1, 1)))
        Dim table As String = New CLS_MAESTRA().GetHeaderTableName("eFact_Certificados")
        ' The company's stored row for Tag02 is marked ValidForSAT after the download.
        Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & table & " WHERE SerialNumber = '" & Tag & "02' AND ValidForSAT = 1", [GLOBAL].CONFIG.SystemConnectionString)))
    End Sub

    <Fact>
    Public Sub FoliosDownloadedFromTheSatAreLoaded()
        Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("SAT_FTP_DIR"), "agti_servicio_ftp", "verifica_comprobante_ftp")
        ' This writes one folio range, 1 to 500 for series A, which must end up in SAT_Folios.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "foliosCFD.txt"), {"RFC|NoAprobacion|AnoAprobacion|Serie|FolioInicial|FolioFinal", "AAA010101AAA|12345|2011|A|1|500"})
        Call New CLS_SerieBAL().DownloadFoliosFromSAT()
        Assert.Equal(500, CInt(SqlHelper.ExecuteScalar("SELECT FolioFinal FROM SAT_Folios WHERE RFC = 'AAA010101AAA' AND Serie = 'A'", [GLOBAL].CONFIG.SystemConnectionString)))
    End Sub

    <Fact>
    Public Sub ComprobanteIsMailedWithItsXmlAndMarkedSent()
        ' The mail server is set up before any voucher is mailed.
        ScreenTest.MailServer()
        Dim bal As New CLS_ComprobanteBAL
        Dim info As CLS_ComprobanteInfo = Comprobante(Tag, 9)
        info.Email = "cliente@example.com"
        bal.Save(info)

        bal.SendByMail(info, Nothing)

        ' The attachment name is serie, folio and ".xml". For Tag "ABCD1234" and folio 9 that is
        ' "ABCD12349.xml". Last() takes the newest matching mail.
        Dim mail As String = ScreenTest.Mails(Tag & "9.xml").Last()
        Assert.Contains("cliente@example.com", mail)
        ' The sent flag is stored, as a fresh read shows.
        Assert.True(bal.GetComprobanteBySerieFolio(Tag, 9).IsSent)

        ' A voucher without an address is not sent.
        Dim noMail As CLS_ComprobanteInfo = Comprobante(Tag, 10)
        ' An empty address makes SendByMail throw. This voucher is never saved.
        noMail.Email = ""
        Assert.Throws(Of Exception)(Sub() bal.SendByMail(noMail, Nothing))
    End Sub

    <Fact>
    Public Sub ProjectDatabasesVerifyTheBooksOfTheRegisteredModule()
        ' AssemblyStructures is Shared, so clearing it and adding only CLS_eFacturacion limits
        ' verification to that module for the rest of the process.
        CLS_Project.AssemblyStructures.Clear()
        CLS_Project.AssemblyStructures.Add(Function() New CLS_eFacturacion())
        Dim project As New CLS_Project
        project.VerifyProjectDatabases([GLOBAL].CONFIG)
        ' Each progress row names in "Paso" the book that was verified.
        Dim steps As List(Of String) = project.ProgressTable.Rows.Cast(Of DataRow)().Select(Function(r) r("Paso").ToString()).ToList()
        Assert.Contains("eFact_Folios", steps)
        Assert.Contains("eFact_Cfds", steps)
        Assert.True(New CLS_Book().ChkifBookExists("eFact_QRCode"))
        ' "eFacturas" is the same name that NewSerie passes to GetSeriesBookStructure.
        Assert.Equal("eFacturas", New CLS_eFacturacion().GetAssemblyName())

        Dim validaNet As New CLS_ChkValidaNet
        ' The validation module keeps its own progress table, separate from the project's.
        validaNet.ExecuteAssemblyBookStructure()
        Assert.Contains(validaNet.ProgressTable.Rows.Cast(Of DataRow)(), Function(r) r("Paso").ToString() = "eFact_ReceivedCFD")
    End Sub

    <Fact>
    Public Sub PrintRuleOfAVoucherGivesItsFormatAndQRCodeIsStored()
        Dim template As New CLS_PrintTemplateInfo With {.Descripcion = "Formato " & Tag, .ReportType = "Rptx", .ReportName = "r.repx", .Report = "<r/>"}
        ' Save fills template.Id, which the rule below refers to.
        Call New CLS_PrintTemplateBAL().Save(template)
        Dim rule As New CLS_RuleInfo With {.Nombre = "Regla " & Tag, .TemplateId = template.Id}
        ' The rule matches vouchers whose FolioSeries equals this test's Tag.
        rule.Rules.Add(New CLS_RuleInfo.CLS_RuleFieldsInfo With {.RuleFieldName = "FolioSeries", .RuleFieldValue = Tag})
        Call New CLS_PrintRuleBAL().Save(rule)
        Assert.Equal(Tag, Assert.Single(New CLS_PrintRuleBAL().GetPrintRule(rule.Id).Rules).RuleFieldValue)

        Dim bal As New CLS_ComprobanteBAL
        Dim info As CLS_ComprobanteInfo = Comprobante(Tag, 3)
        bal.Save(info)
        ' A voucher in the Tag series gets this template. A voucher in series "OTRA" gets a
        ' different one or Nothing.
        Assert.Equal("Formato " & Tag, bal.GetComprobantePrintRule(info).Descripcion)
        Assert.NotEqual("Formato " & Tag, bal.GetComprobantePrintRule(Comprobante("OTRA", 3))?.Descripcion)

        Dim qr As New CLS_QRCodeBAL
        ' VerifyQRCodeProcedure runs before the code is built and before usp_GetQRCode is called.
        qr.VerifyQRCodeProcedure()
        qr.BuildAndInsertQRCode(info)
        ' The first cell holds the image as Base64 text and is decoded to bytes.
        Dim png As Byte() = Convert.FromBase64String(SqlHelper.ExecuteDatatable("EXEC usp_GetQRCode " & info.ComprobanteBookId & ", " & info.Id, [GLOBAL].CONFIG.SystemConnectionString).Rows(0)(0).ToString())
        ' A PNG file starts with byte 0x89 followed by the ASCII letters "PNG".
        Assert.Equal(&H89, CInt(png(0)))
        Assert.Equal("PNG", Text.Encoding.ASCII.GetString(png, 1, 3))
    End Sub

    <Fact>
    Public Sub UserPermissionsAreAllWhenNoneIsSetElseTheStoredFlags()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "u" & Tag}
        ' A user with no stored permission rows gets Nothing, which means every permission is
        ' allowed.
        Assert.Null(New CLS_PermissionBAL().GetUserPermissionsOverDalvatix())
        ' The restriction is saved by another user (the administrator) for user u<Tag>.
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "admin"}
        Functions.InsertinBook("eFact_Permisos", New List(Of CLS_FieldValues) From {New CLS_FieldValues("NombreUsuario", "u" & Tag), New CLS_FieldValues("Permiso", 11), New CLS_FieldValues("Permitido", True)}, Nothing)
        ' While "admin" is logged in, the lookup still gives Nothing. This shows it reads rows for
        ' the current login only.
        Assert.Null(New CLS_PermissionBAL().GetUserPermissionsOverDalvatix())
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "u" & Tag}
        Dim flags As Classes.CLS_PERMISOS = New CLS_PermissionBAL().GetUserPermissionsOverDalvatix()
        ' Only permission 11 was stored as allowed, so 10 reads false.
        Assert.True(flags(11))
        Assert.False(flags(10))
    End Sub

    <Fact>
    Public Sub SatCatalogsAreDownloadedIntoTheirBooks()
        ' The sheet and its key column are both named c_FormaPago. The file is saved as
        ' catCFDI.xlsx under the catalogos folder.
        Dim sheet As New DataTable("c_FormaPago")
        sheet.Columns.Add("c_FormaPago")
        sheet.Columns.Add("Descripcion")
        sheet.Rows.Add("01", "Efectivo")
        sheet.Rows.Add("03", "Transferencia electrónica de fondos")
        LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.Save2ExcelFile(sheet, IO.Path.Combine(Environment.GetEnvironmentVariable("SAT_FTP_DIR"), "catalogos", "catCFDI.xlsx"))

        Call New LORVAVEX.MINETRA.Satelites.Dalvatix.Business.CLS_CFDIMaster().DescargarCatalogosCfdi33(Nothing)

        ' The rows are ordered by Clave, so "03" is the second row. Exactly two rows must be
        ' present, matching the sheet.
        Dim rows As DataTable = SqlHelper.ExecuteDatatable("SELECT Clave, Descripcion FROM SAT_c_FormaPago ORDER BY Clave", [GLOBAL].CONFIG.SystemConnectionString)
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal("Transferencia electrónica de fondos", rows.Rows(1)("Descripcion").ToString())
    End Sub

End Class
