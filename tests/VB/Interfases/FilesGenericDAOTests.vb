Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.Interfase
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer.Interfaces
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess

''' <summary>
''' 003: the interface's text files (.dig/.cpo/.com invoices, .pag payments) read from the input folder
''' of GLOBAL.gSystemConfig into the generic SQL interface's tables, the .RES result file, the checks of
''' mandatory fields and the Terra series. The program that runs the interface is not here: the test
''' sets gSystemConfig as it would.
''' </summary>
<Collection("Dalvatix")>
Public Class FilesGenericDAOTests
    Implements IDisposable

    Private ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant()
    Private ReadOnly Input As String = Path.Combine(Path.GetTempPath(), "Interfase" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Conn As String
    Private ReadOnly Dao As CLS_FilesGenericDAO
    Private ReadOnly CompanyId As Integer

    Public Sub New()
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.Login = "prueba"}
        Conn = [GLOBAL].CONFIG.SystemConnectionString
        Directory.CreateDirectory(Input)
        [GLOBAL].gSystemConfig = New BusinessLayer.CLS_SystemConfig With {.InputDirectory = Input, .OutputDirectory = Path.Combine(Input, "Salida"), .MessageToClient = "Gracias"}
        CLS_InterfaseGenericSQLBAL.CreateDatabaseTables(Conn)
        Dim result As Boolean
        Call New CLS_Book().VerifyBookStruct(New CLS_CompaniaBAL().GetCompanyInfobookStructure("eFacturas"), result)
        ' The company is left as it was found (other tests count on being the first to store one).
        If New CLS_CompaniaDAO().GetCompaniaInfo() Is Nothing Then CompanyId = New CLS_CompaniaDAO().Insert(New CLS_CompaniaInfo With {.Rfc = "EMP010101AAA", .RazonSocial = "Empresa"})
        Dao = New CLS_FilesGenericDAO(Conn)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [GLOBAL].gSystemConfig = Nothing
        If CompanyId > 0 Then SqlHelper.ExecuteNonQuery("DELETE FROM eFact_CompanyInfo WHERE NUM_DOC = " & CompanyId, Conn)
        Directory.Delete(Input, True)
    End Sub

    ''' <summary>
    ''' A pipe-separated record: element 0 is Lead, then the values at their indexes (the others empty) up to Count elements.
    ''' </summary>
    Private Shared Function Record(ByVal Lead As String, ByVal Count As Integer, ByVal ParamArray Values() As Object) As String
        Dim items(Count - 1) As String
        items(0) = Lead
        For i As Integer = 0 To Values.Length - 1 Step 2
            items(CInt(Values(i))) = CStr(Values(i + 1))
        Next
        Return String.Join("|", items.Select(Function(s) If(s, "")))
    End Function

    Private Function Mails() As List(Of String)
        Return Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILDIR"), "new")).Select(Function(f) File.ReadAllText(f)).ToList()
    End Function

    ''' <summary>
    ''' A CFDI 3.3 invoice (.dig header, .cpo line, .com foreign-trade record) becomes one operation of the
    ''' interface with its line and complement; the issuer is the company's; the files are archived under
    ''' the month and the series, the companions with upper-case extensions.
    ''' </summary>
    <Fact>
    Public Sub InvoiceFilesBecomeAnInterfaceOperationAndAreArchived()
        File.WriteAllText(Path.Combine(Input, "F1.dig"), Record("", 83, 1, "3.3", 2, "OTR010101AAA", 3, "I", 4, "15", 5, Tag, 6, "1", 8, "01", 10, "PUE", 12, "MXN",
                                                           14, Tag & "-1", 19, "C001", 20, "XAXX010101000", 22, "Cliente SA", 41, "G03", 42, "100.00", 51, "0.16", 52, "16.00",
                                                           53, "116.00", 57, "Nota"))
        File.WriteAllText(Path.Combine(Input, "F1.cpo"), Record("", 47, 2, "01010101", 3, "2", 5, "PZA", 7, "COD1", 8, "Producto", 9, "50.00", 16, "100.00", 44, "0", 46, "CP-1") & vbCrLf)
        File.WriteAllText(Path.Combine(Input, "F1.com"), Record("", 67, 2, "1.1", 4, "2", 12, "19.50", 13, "5.13", 55, "COD1", 56, "8471300100", 57, "2", 60, "5.13", 61, "Marca"))

        Dao.ImportDocuments()

        Dim operacion As EntityObjects.CLS_InterfaseGenericOperationInfo = Dao.GetGenericSQLOperation(Tag & "-1")
        Assert.True(operacion IsNot Nothing, String.Join("; ", Dao.Mensajes))
        Assert.Equal(New CLS_CompaniaDAO().GetCompaniaInfo().Rfc, operacion.RfcEmisor)
        Assert.Equal({"XAXX010101000", "PUE", "MXN", "Nota Gracias", "F1.dig"}, {operacion.Receptor.Rfc, operacion.MetodoPago, operacion.Moneda, operacion.Observaciones3, operacion.DalvatixFileNameTXT})
        Assert.Equal(116D, operacion.TotalImporte)
        Assert.Equal("Producto", operacion.Detalle.Single().Descripcion)
        Assert.Equal(2D, operacion.Detalle.Single().Cantidad)
        Assert.Equal("8471300100", operacion.CCE.Single().Mercancias.Single().FraccionArancelaria)
        Dim archive As String = Path.Combine(Input, Format(Now, "_yyyyMM"), Tag)
        Assert.Equal({"F1.COM", "F1.CPO", "F1.dig"}, Directory.GetFiles(archive).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        Assert.Empty(Directory.GetFiles(Input))
    End Sub

    ''' <summary>
    ''' A header in the older layout (element 1 is the voucher type) is read by its own positions; for
    ''' hotels the ISH comes from the first two extra numbers.
    ''' </summary>
    <Fact>
    Public Sub OlderLayoutIsReadByItsOwnPositions()
        [GLOBAL].gSystemConfig.SucursalPrefix = "HOTEL"
        File.WriteAllText(Path.Combine(Input, "V1.dig"), Record("", 58, 1, "I", 2, "20", 3, Tag, 4, "1", 8, "PUE", 10, "MXN", 12, Tag & "-2", 16, "XAXX010101000",
                                                           34, "100.00", 41, "116.00", 48, "3", 49, "3.00", 56, "9"))
        File.WriteAllText(Path.Combine(Input, "V1.cpo"), Record("", 14, 2, "2", 3, "PZA", 6, "Habitación", 7, "50.00", 12, "100.00"))

        Dao.ImportDocuments()

        Dim operacion As EntityObjects.CLS_InterfaseGenericOperationInfo = Dao.GetGenericSQLOperation(Tag & "-2")
        Assert.True(operacion IsNot Nothing, String.Join("; ", Dao.Mensajes))
        Assert.Equal({"I", Tag, "PUE", "XAXX010101000"}, {operacion.TipoComprobante.Descripcion, operacion.FolioSerie, operacion.MetodoPago, operacion.Receptor.Rfc})
        Assert.Equal({20D, 116D, 3D, 3D}, {operacion.FolioNumber, operacion.TotalImporte, operacion.ISHPorciento, operacion.ISHImporte})
        Assert.Equal("Habitación", operacion.Detalle.Single().Descripcion)
    End Sub

    ''' <summary>
    ''' Payment files wait while an invoice header is in the folder; a header without its lines goes,
    ''' with its companions, to the error folder, is logged and mailed; the payment file is then read into
    ''' the payments with the documents each pays, and the same control number again is refused.
    ''' </summary>
    <Fact>
    Public Sub PaymentFilesWaitForHeadersAndRepeatedControlNumbersAreRefused()
        Dim estuder As String = [GLOBAL].CONFIG.EstuderConnectionString
        SqlHelper.ExecuteNonQuery("DELETE FROM dbClientConfiguration", estuder)
        SqlHelper.ExecuteNonQuery("INSERT INTO dbClientConfiguration (ClientName, SmtpServer, SmtpPort, SmtpLogin, SmtpSSL) VALUES ('Interfase', '127.0.0.1', " &
                                  Environment.GetEnvironmentVariable("SMTP_PORT") & ", 'interfase@example.com', 0)", estuder)
        File.WriteAllText(Path.Combine(Input, Tag & ".dig"), Record("", 83, 1, "3.3", 5, Tag))
        File.WriteAllText(Path.Combine(Input, Tag & ".com"), "|")
        Dim pago As String = Record("H", 46, 1, "1.0", 2, Tag & "-P", 5, "XAXX010101000", 8, "2024-03-05", 9, "03", 10, "MXN", 12, "1", 23, "116.00") & vbCrLf &
                             Record("D", 32, 1, "UUID-1", 2, Tag & "-1", 10, "100.00") & vbCrLf & Record("D", 32, 1, "UUID-2", 2, Tag & "-2", 10, "16.00") & vbCrLf
        File.WriteAllText(Path.Combine(Input, Tag & ".pag"), pago)

        Dao.ImportDocuments()

        Assert.Equal({Tag & ".com", Tag & ".dig"}, Directory.GetFiles(Path.Combine(Input, "Error")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        Assert.Contains(Dao.Mensajes, Function(m) m.Contains("No encontré la tabla de detalle"))
        Assert.Contains(Mails(), Function(m) m.Contains("ErrorImportacion:" & Tag & ".dig") AndAlso m.Contains("interfase@example.com"))
        Assert.True(File.Exists(Path.Combine(Input, Tag & ".pag")))

        Dao.ImportDocuments()

        Dim id As Object = SqlHelper.ExecuteScalar("SELECT ID FROM PagoEncabezado WHERE NODECONTROL = '" & Tag & "-P' AND MONTO = 116", Conn)
        Assert.Equal(2, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM PagoDocumentos WHERE IDPAGO = " & CInt(id), Conn)))
        Assert.True(File.Exists(Path.Combine(Input, Format(Now, "_yyyyMM"), "PAG", Tag & ".pag")))

        File.WriteAllText(Path.Combine(Input, Tag & ".pag"), pago)
        Dao.ImportDocuments()

        Assert.Contains(Dao.Mensajes, Function(m) m.Contains("ya está en uso"))
        Assert.True(File.Exists(Path.Combine(Input, "Error", Tag & ".pag")))
        Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM PagoEncabezado WHERE NODECONTROL = '" & Tag & "-P'", Conn)))
    End Sub

    ''' <summary>
    ''' Without the interface's settings nothing is read.
    ''' </summary>
    <Fact>
    Public Sub ImportWithoutSettingsIsRefused()
        [GLOBAL].gSystemConfig = Nothing
        If CompanyId > 0 Then SqlHelper.ExecuteNonQuery("DELETE FROM eFact_CompanyInfo WHERE NUM_DOC = " & CompanyId, Conn)
        Assert.Contains("Debe completar la configuración", Assert.ThrowsAny(Of Exception)(Sub() Dao.ImportDocuments()).Message)
    End Sub

    ''' <summary>
    ''' The result file for Terra: named as the document minus its extension, beside the output folder,
    ''' with code, description, company (second part of the name), series, folio, UUID and date.
    ''' </summary>
    <Fact>
    Public Sub ResultFileIsWrittenBesideTheOutputFolder()
        Dao.CreateFileCodTerra("FAC_CIA1_A_15.xml", "UUID-9", "A", "15", "000", "Timbrado", "2024-03-05")
        Assert.Equal("|000|Timbrado|CIA1|A|15|UUID-9|2024-03-05|", File.ReadAllText(Path.Combine(Input, "FAC_CIA1_A_15.RES")))
    End Sub

    ''' <summary>
    ''' The mandatory fields of a 3.3 header and of a payment line are named in the "006" error.
    ''' </summary>
    <Fact>
    Public Sub MissingMandatoryFieldsAreNamed()
        Dim header As String() = Record("", 54, 1, "3.3", 2, "EMI", 3, "I", 5, "A", 8, "01", 14, "1", 19, "C", 20, "R", 21, "N", 22, "S", 23, "C", 24, "1", 27, "C",
                                        29, "M", 30, "E", 31, "MEX", 32, "1", 41, "G03", 42, "1", 51, "1", 52, "1", 53, "1").Split("|"c)
        Assert.Equal({"006", "Error en campos obligatorios"}, Dao.VerificarCamposObligatorios(header).Take(2))
        Assert.Contains("(Metodo de Pago,Moneda,)", Dao.VerificarCamposObligatorios(header)(2))
        header(10) = "PUE" : header(12) = "MXN"
        Assert.Empty(Dao.VerificarCamposObligatorios(header))
        Assert.Contains("(RFC Cliente,)", Dao.VerificarCamposObligatoriosPagos(("|" & Record("H", 14, 1, "1.0", 2, "P1", 6, "Cliente", 8, "2024-03-05", 9, "03", 10, "MXN", 12, "1")).Split("|"c))(2))
    End Sub

    ''' <summary>
    ''' The Terra series are the live documents of the book Tab_CIAXTIPO_Terra.
    ''' </summary>
    <Fact>
    Public Sub TerraSeriesAreTheLiveDocumentsOfTheirBook()
        Dim template As New CLS_Template With {.Description = "Tab_CIAXTIPO_Terra"}
        template.Fields.Add(New CLS_Template_Fields With {.FieldName = "Serie", .FieldType = "TEXTO", .Length = 20, .SectionType = "E"c, .Description = "Serie"})
        Dim result As Boolean
        Call New CLS_Book().VerifyBookStruct(New CLS_BookStructure("PRUEBAS", New CLS_BookInfo With {.Name = "Tab_CIAXTIPO_Terra", .Description = "Series Terra"}, "Series Terra", template), result)
        Functions.InsertinBook("Tab_CIAXTIPO_Terra", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Serie", Tag)}, Nothing)
        Dim deleted As Integer = Functions.InsertinBook("Tab_CIAXTIPO_Terra", New List(Of CLS_FieldValues) From {New CLS_FieldValues("Serie", Tag & "X")}, Nothing)
        SqlHelper.ExecuteNonQuery("UPDATE " & New CLS_MAESTRA().GetHeaderTableName("Tab_CIAXTIPO_Terra") & " SET NUM_DOC = -NUM_DOC WHERE NUM_DOC = " & deleted, Conn)

        Dim series As List(Of String) = Dao.GetSeriesTerra().Rows.Cast(Of DataRow)().Select(Function(r) r("Serie").ToString()).ToList()
        Assert.Contains(Tag, series)
        Assert.DoesNotContain(Tag & "X", series)
    End Sub

End Class
