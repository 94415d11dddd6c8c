Imports System.Globalization
Imports System.Threading
Imports NPOI.XSSF.UserModel
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.Interfaces
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports ComprobanteBAL = LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_ComprobanteBAL

''' <summary>
''' ReciboNET installed once as the launcher installs it (examples/Launcher): its SAT payroll catalogues come from
''' a catalogue workbook the test places on the FTP stand-in.
''' </summary>
Public Class ReciboNetFixture

    ''' <summary>
    ''' Shared by every test in the class through IClassFixture, so the module is installed once.
    ''' Resultado keeps the return of that first installation, which the installation test expects
    ''' to be 1.
    ''' </summary>
    Public ReadOnly Modulo As New CLS_ReciboNet
    Public ReadOnly Resultado As Integer

    ''' <summary>
    ''' Configura has to run before any use of [GLOBAL].CONFIG. The workbook has to exist on disk
    ''' before ExecuteAssemblyBookStructure runs, because the installation loads the SAT catalogues
    ''' from it.
    ''' </summary>
    Public Sub New()
        ReciboNetTests.Configura()
        Dim book As New XSSFWorkbook()
        ' In each string the first token names the sheet and the remaining tokens are its keys.
        ' For example, "c_TipoPercepcion 001 019 014 022" yields a sheet with keys 001, 019, 014
        ' and 022. These are the perception codes the TXT and XML fixtures below use. Bank 002 is
        ' in the catalogue and 999 is not, which the installation and Excel tests rely on.
        For Each claves As String In {"c_Banco 002", "c_Estado NLE", "c_PeriodicidadPago 04", "c_RiesgoPuesto 1", "c_TipoContrato 01", "c_TipoDeduccion 002",
                                      "c_TipoPercepcion 001 019 014 022", "c_TipoHoras 01", "c_TipoIncapacidad 01", "c_TipoJornada 01", "c_TipoNomina O",
                                      "c_TipoOtroPago 002", "c_TipoRegimen 02", "c_OrigenRecurso IP", "c_RegimenFiscal 601"}
            ' Splitting on a single space means no key or sheet name can contain a space.
            Dim catalogo As String() = claves.Split(" "c)
            Dim sheet = book.CreateSheet(catalogo(0))
            For r As Integer = 0 To catalogo.Length - 1
                ' Row 0 of column 0 holds the sheet name as a header. Rows 1 onward hold one key
                ' each, so "c_Banco 002" gives two rows: the header and "002".
                sheet.CreateRow(r).CreateCell(0).SetCellValue(If(r = 0, catalogo(0), catalogo(r)))
                ' Column 1 is "Descripcion" on the header row and "Clave <key>" on each key row,
                ' so every key has a non-empty description.
                sheet.GetRow(r).CreateCell(1).SetCellValue(If(r = 0, "Descripcion", "Clave " & catalogo(r)))
            Next
        Next
        ' FileMode.Create overwrites a workbook left by an earlier run. If SAT_FTP_DIR is not set,
        ' Path.Combine receives Nothing and throws before anything is installed.
        Using file As New FileStream(Path.Combine(Environment.GetEnvironmentVariable("SAT_FTP_DIR"), "catalogos", "catCFDI.xlsx"), FileMode.Create)
            book.Write(file)
        End Using
        ' Runs only after the Using block has closed the stream, so the workbook is complete when
        ' the installer reads it.
        Resultado = Modulo.ExecuteAssemblyBookStructure()
    End Sub

End Class

''' <summary>
''' ReciboNETCore against the SQL Server and FTP stand-ins: the module's installation, the TXT and Excel
''' importers (_12), the XML preview and import, and the receipts' data access. Behind the licence check: the test
''' sets CONFIG and gUsuario.
''' </summary>
<Collection("ReciboNET")>
Public Class ReciboNetTests
    Implements IClassFixture(Of ReciboNetFixture), IDisposable

    ''' <summary>
    ''' The one installed module, handed in by xUnit to every test instance of this class.
    ''' </summary>
    Private ReadOnly Fixture As ReciboNetFixture
    ''' <summary>
    ''' Six uppercase hex characters taken from a new GUID for each test instance. Used as serie,
    ''' employee number and key suffix so that rows written by different tests and runs do not
    ''' collide.
    ''' </summary>
    Private ReadOnly Tag As String = Guid.NewGuid().ToString("N").Substring(0, 6).ToUpperInvariant()
    ''' <summary>
    ''' NUM_DOC of the company row that Empresa inserted. It stays 0 when a stored company was
    ''' found, and Dispose deletes only when it is above zero.
    ''' </summary>
    Private EmpresaDePrueba As Integer
    ''' <summary>
    ''' A fresh temp directory per test instance, created while the field initialises, so generated
    ''' files from different tests never share a path.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "recibonet-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>
    ''' Culture is a per-thread setting, so each test instance applies Configura again on the thread
    ''' it runs on.
    ''' </summary>
    Public Sub New(ByVal Fixture As ReciboNetFixture)
        Me.Fixture = Fixture
        Configura()
    End Sub

    ''' <summary>
    ''' The es-MX culture makes day-first dates such as "15/01/2017" read as 15 January. CONFIG must
    ''' be read before any connection string is taken from it. gUsuario is user 1, "prueba".
    ''' </summary>
    Friend Shared Sub Configura()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
        [GLOBAL].CONFIG = New BusinessLayer.CLS_Config99("Lorvavex")
        [GLOBAL].CONFIG.Read()
        [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 1, .Login = "prueba"}
    End Sub

    ''' <summary>
    ''' Rows are ordered by NUM_DOC, so they come back in insertion order. The tests compare that
    ''' order against the order of the detail lines in the file. Rows with NUM_DOC of 0 or below are
    ''' excluded.
    ''' </summary>
    Private Shared Function Recibos(ByVal IdBitacora As Integer) As DataRow()
        Return SqlHelper.ExecuteDatatable("SELECT * FROM eRecibos WHERE NUM_DOC > 0 AND IdBitacora = " & IdBitacora & " ORDER BY NUM_DOC", [GLOBAL].CONFIG.SystemConnectionString).Select()
    End Function

    ''' <summary>
    ''' A line of the TXT layout: the tag and the fields given, then empty fields up to Count elements.
    ''' </summary>
    Private Shared Function Linea(ByVal Count As Integer, ByVal ParamArray Values() As String) As String
        ' Creates exactly Count slots; CopyTo throws if more values than Count are given. For
        ' example, Linea(5, "DD", "002", "002", "ISR", "100.00") gives "DD|002|002|ISR|100.00".
        ' Linea(21, "DE") gives "DE" followed by 20 empty fields.
        Dim fields(Count - 1) As String
        Values.CopyTo(fields, 0)
        ' Unfilled slots are Nothing and become empty text, so the number of pipes is always Count
        ' - 1.
        Return String.Join("|", fields.Select(Function(f) If(f, "")))
    End Function

    ''' <summary>
    ''' Writes one employee group: header lines FE, FD, GR, DE, EM, RE, then the eight detail lines,
    ''' closed by FR. Rfc is the receiver RFC, so a test can supply an invalid one.
    ''' </summary>
    Private Function ArchivoTxt(ByVal Rfc As String) As String
        ' The DH line gets 32 fields so that its tail sits at indexes 28 to 31. The long-layout
        ' test reads those as DiasHorasExtra, TipoHorasExtra, HorasExtra and
        ' ImportePagadoHorasExtra, which gives days 1, type 01, hours 2 and amount 150.00 here.
        Dim dh As String() = Linea(32, "DH", "019", "019", "Horas extra", "100.00", "50.00").Split("|"c)
        dh(28) = "1" : dh(29) = "01" : dh(30) = "2" : dh(31) = "150.00"
        ' Always the same file name, so each call overwrites the previous nomina.txt in this
        ' instance's folder.
        Dim file As String = Path.Combine(Folder, "nomina.txt")
        ' The eight detail lines produce rows P, P, D, H, I, S, J, O in this order. The second DP
        ' has 28 fields with "5" at index 8, which is read back as DetExtraNumerico1. GR gives the
        ' payment date 15/01/2017 and the period from 01/01/2017 to 15/01/2017. RE carries
        ' employee number "15".
        IO.File.WriteAllLines(file, {
            Linea(25, "FE", "A", "1", "MXN", "1", "1", "PUE", "Contado", "En una sola exhibicion", Rfc, "JUAN PEREZ PEREZ", "CALLE UNO", "10", "B", "", "CENTRO", "",
                  "MONTERREY", "NUEVO LEON", "MEXICO", "64000", "juan@example.com", "1000.00", "0", "900.00"),
            Linea(2, "FD", "Pago de nomina quincenal"),
            Linea(6, "GR", "O", "15/01/2017", "01/01/2017", "15/01/2017", "15"),
            Linea(21, "DE"),
            Linea(6, "EM", "", "A1234567890"),
            Linea(21, "RE", "PEPJ800101HNLRRN09", "12345678901", "01/01/2010", "P5Y10M", "01", "No", "01", "02", "15", "VENTAS", "VENDEDOR", "1", "04", "002",
                  "1234567890", "300.00", "310.00", "NLE"),
            Linea(9, "DP", "001", "001", "Sueldo", "900.00", "100.00"),
            Linea(28, "DP", "019", "019", "Horas extra", "100.00", "0", "", "", "5"),
            Linea(5, "DD", "002", "002", "ISR", "100.00"),
            String.Join("|", dh),
            Linea(5, "DI", "014", "2", "01", "200.00"),
            Linea(6, "DS", "10000", "5", "3000", "0", "10000"),
            Linea(6, "DJ", "0", "0", "0", "0", "0"),
            Linea(9, "DO", "002", "002", "Subsidio al empleo", "10", "10"),
            "FR"})
        ' The path is returned so the caller can import it or re-read its lines.
        Return file
    End Function

    ''' <summary>
    ''' Builds a CFDI 3.3 payroll voucher (complement 1.2) whose issuer RFC is the stored company's.
    ''' Empresa must run first: without a company, GetCompaniaInfo returns Nothing and reading .Rfc
    ''' throws. With Timbrado False the stamp element is left out. Each folio gets its own file
    ''' name.
    ''' </summary>
    Private Function ArchivoXml(ByVal Serie As String, ByVal Folio As Integer, ByVal Uuid As String, Optional ByVal Timbrado As Boolean = True) As String
        Dim emisor As String = New CLS_CompaniaBAL().GetCompaniaInfo().Rfc.ToUpperInvariant()
        Dim file As String = Path.Combine(Folder, "recibo" & Folio & ".xml")
        ' Placeholders: {0} serie, {1} folio, {2} issuer RFC, {3} the stamp. The amounts agree
        ' with each other: perceptions 900 taxed plus 100 exempt give the SubTotal of 1000, and
        ' the 100 ISR deduction gives the Total of 900.
        IO.File.WriteAllText(file, String.Format(
"<?xml version=""1.0"" encoding=""utf-8""?>
<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:nomina12=""http://www.sat.gob.mx/nomina12"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""{0}"" Folio=""{1}"" Fecha=""2017-01-15T10:00:00"" Sello=""SELLO"" FormaPago=""99"" NoCertificado=""00001000000400000000"" SubTotal=""1000.00"" Descuento=""100.00"" Moneda=""MXN"" Total=""900.00"" TipoDeComprobante=""N"" MetodoPago=""PUE"" LugarExpedicion=""64000"">
 <cfdi:Emisor Rfc=""{2}"" Nombre=""EMPRESA"" RegimenFiscal=""601""/>
 <cfdi:Receptor Rfc=""PEPJ800101AB1"" Nombre=""JUAN PEREZ"" UsoCFDI=""P01""/>
 <cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""84111505"" Cantidad=""1"" ClaveUnidad=""ACT"" Descripcion=""Pago de nomina"" ValorUnitario=""1000.00"" Importe=""1000.00"" Descuento=""100.00""/></cfdi:Conceptos>
 <cfdi:Complemento>
  <nomina12:Nomina Version=""1.2"" TipoNomina=""O"" FechaPago=""2017-01-15"" FechaInicialPago=""2017-01-01"" FechaFinalPago=""2017-01-15"" NumDiasPagados=""15"">
   <nomina12:Emisor RegistroPatronal=""A1234567890""/>
   <nomina12:Receptor Curp=""PEPJ800101HNLRRN09"" NumSeguridadSocial=""12345678901"" FechaInicioRelLaboral=""2010-01-01"" Antiguedad=""7"" TipoContrato=""01"" TipoJornada=""01"" TipoRegimen=""02"" NumEmpleado=""15"" Departamento=""VENTAS"" Puesto=""VENDEDOR"" RiesgoPuesto=""1"" PeriodicidadPago=""04"" Banco=""002"" SalarioBaseCotApor=""300.00"" SalarioDiarioIntegrado=""310.00"" ClaveEntFed=""NLE""/>
   <nomina12:Percepciones TotalGravado=""900"" TotalExento=""100""><nomina12:Percepcion TipoPercepcion=""001"" Clave=""001"" Concepto=""Sueldo"" ImporteGravado=""900"" ImporteExento=""100""/></nomina12:Percepciones>
   <nomina12:Deducciones TotalGravado=""100"" TotalExento=""0""><nomina12:Deduccion TipoDeduccion=""002"" Clave=""002"" Concepto=""ISR"" ImporteGravado=""100"" ImporteExento=""0""/></nomina12:Deducciones>
  </nomina12:Nomina>
  {3}
 </cfdi:Complemento>
</cfdi:Comprobante>", Serie, Folio, emisor,
            If(Timbrado, "<tfd:TimbreFiscalDigital Version=""1.1"" UUID=""" & Uuid & """ FechaTimbrado=""2017-01-15T10:05:00"" RfcProvCertif=""AAA010101AAA"" SelloCFD=""S"" NoCertificadoSAT=""1"" SelloSAT=""S""/>", "")))
        ' Returns the path, which tests pass to the preview and import and later re-check for
        ' duplicates.
        Return file
    End Function

    ''' <summary>
    ''' The company the vouchers are issued by: the one stored, else one for the test, removed by Dispose (other
    ''' tests store their own).
    ''' </summary>
    Private Sub Empresa()
        ' A stored company is reused as it is, so EmpresaDePrueba stays 0 and Dispose deletes
        ' nothing.
        If New CLS_CompaniaBAL().GetCompaniaInfo() IsNot Nothing Then Exit Sub
        ' The id returned here is the value that Dispose later deletes by NUM_DOC.
        EmpresaDePrueba = Functions.InsertinBook("eFact_CompanyInfo", New List(Of CLS_FieldValues) From {New CLS_FieldValues("rfc", "AAA010101AAA"), New CLS_FieldValues("razonSocial", "EMPRESA")}, Nothing)
    End Sub

    ''' <summary>
    ''' Only the inserted company is removed. Receipts, logs and vouchers written by the tests
    ''' remain in the database.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The id is concatenated as an integer into the statement.
        If EmpresaDePrueba > 0 Then SqlHelper.ExecuteNonQuery("DELETE FROM eFact_CompanyInfo WHERE NUM_DOC = " & EmpresaDePrueba, [GLOBAL].CONFIG.SystemConnectionString)
    End Sub

    ''' <summary>
    ''' An untyped grid with the columns GetXmlFileInfo fills in. Each call builds a new table; the
    ''' rows taken from it are never added to it.
    ''' </summary>
    Private Shared Function VistaPrevia() As DataTable
        Dim grid As New DataTable
        For Each column As String In {"FullFileName", "FileName", "Serie", "Folio", "InvoiceDate", "EmisorRFC", "ReceptorRFC", "NumEmpleado", "SubTotal", "TotalAmount", "ResultMessage", "IsValid"}
            grid.Columns.Add(column)
        Next
        Return grid
    End Function

    ''' <summary>
    ''' The launcher-style installation is checked against the shared fixture; a second installation
    ''' runs at the end.
    ''' </summary>
    <Fact>
    Public Sub ModuleInstallsItsBooksCatalogsMenusAndRibbonAsTheLauncherCallsIt()
        Dim modulo As CLS_ReciboNet = Fixture.Modulo
        Assert.Equal(1, Fixture.Resultado)
        Assert.Equal("ReciboNET", modulo.GetAssemblyName())
        Dim books As List(Of String) = modulo.GetDefaultBookStruct().Select(Function(b) b.Book.Name).ToList()
        ' The default structure declares 37 books. Each sampled key must also have a book id after
        ' the installation.
        Assert.Equal(37, books.Count)
        For Each key As String In {"eRecibos", "eRecibosBitacora", "eTipoNomina", "RECIBOGENERALCONFIG", "SAT_c_TipoPercepcion", "eFact_OperType"}
            Assert.Contains(key, books)
            Assert.True(New CLS_Book().GetId(key) > 0, key)
        Next
        ' The bank catalogue came from the c_Banco sheet the fixture wrote: 002 is in it and 999
        ' is not.
        Assert.True(New LORVAVEX.MINETRA.Satelites.Dalvatix.Business.CLS_SATBancosBAL().ExisteEnCatalogo("002"))
        Assert.False(New LORVAVEX.MINETRA.Satelites.Dalvatix.Business.CLS_SATBancosBAL().ExisteEnCatalogo("999"))
        Assert.True(SqlHelper.StoreProcedureExists("RPT_USP_GetRecibosTimbrados"))
        Assert.NotNull(New CLS_ReportBAL().GetReport("ReciboNET - Recibos timbrados"))
        Assert.NotNull(New CLS_TipoComprobanteBAL().GetTipoComprobanteByClave("R"))

        ' Assert.Single fails on a missing or duplicated root entry. The check is repeated after
        ' reinstalling.
        Dim root As CLS_MenuInfo = Assert.Single(New CLS_MENU().FindBy(New CLS_MenuInfo With {.ParentId = 0, .OptionName = "ReciboNET"}))
        ' Menu rows are read through the Estuder connection, not the system connection that the
        ' receipts use.
        Dim menu As DataTable = SqlHelper.ExecuteDatatable("SELECT OptionName, Executable, Arguments FROM dbMenu WHERE ProgramCode = 'ReciboNET'", [GLOBAL].CONFIG.EstuderConnectionString)
        Assert.Contains(menu.Select(), Function(r) r("OptionName").ToString() = "Importacion de recibos" AndAlso r("Executable").ToString() = "ReciboNET.exe" AndAlso r("Arguments").ToString() = "&USR &PASS AAA")
        Assert.Contains(menu.Select(), Function(r) r("OptionName").ToString() = "Verificacion de Tablas" AndAlso r("Arguments").ToString() = "&USR &PASS RECIBONET_CHK")
        Dim ribbon As DataTable = New CLS_RibbonConfiguration().GetSimpleTable()
        ' Single throws when the tab is missing or appears twice. The same applies to the group
        ' looked up next.
        Dim tab As DataRow = ribbon.Select("Description = 'ReciboNET' AND ParentId = 0").Single()
        Dim grupo As DataRow = ribbon.Select("Description = 'Operación Diaria' AND ParentId = " & tab("Id").ToString()).Single()
        ' The group holds exactly four ribbon entries.
        Assert.Equal(4, ribbon.Select("ParentId = " & grupo("Id").ToString()).Length)

        ' A second installation adds no second menu and rewrites the payroll key of the receipts older than version 2.
        Dim viejo As Integer = Functions.InsertinBook("eRecibos", New List(Of CLS_FieldValues) From {New CLS_FieldValues("ClaveNomina", "N" & Tag & "-VIEJO"),
                                                      New CLS_FieldValues("ConceptoPago", "Pago Semanal"), New CLS_FieldValues("Procesado", 1),
                                                      New CLS_FieldValues("ComprobanteId", 1), New CLS_FieldValues("ComprobanteBookId", 1)}, Nothing)
        ' Reinstalling also reports 1.
        Assert.Equal(1, modulo.ExecuteAssemblyBookStructure())
        Assert.Single(New CLS_MENU().FindBy(New CLS_MenuInfo With {.ParentId = 0, .OptionName = "ReciboNET"}))
        ' The receipt inserted above carries no Version before the reinstall.
        Dim row As DataRow = SqlHelper.ExecuteDatatable("SELECT ClaveNomina, Version FROM eRecibos WHERE NUM_DOC = " & viejo, [GLOBAL].CONFIG.SystemConnectionString).Rows(0)
        ' The key keeps its prefix up to the dash; the rest is replaced by ConceptoPago without
        ' its space. "N<Tag>-VIEJO" with "Pago Semanal" becomes "N<Tag>-PagoSemanal".
        Assert.Equal("N" & Tag & "-PagoSemanal", row("ClaveNomina").ToString())
        Assert.Equal(2.0, CDbl(row("Version")))
    End Sub

    ''' <summary>
    ''' Imports and saves a TXT file (the test's own when none is given); returns its log id.
    ''' </summary>
    Private Function ImportaTxt(Optional ByVal File As String = Nothing) As Integer
        ' data starts as Nothing and is read after ImportDocument, so the importer supplies the
        ' dataset. Save then writes it, and an empty ErroMessage means neither step recorded a
        ' fault.
        Dim importer As New CLS_InterfaceTxt_12
        Dim data As CLS_BookDataset = Nothing
        importer.ImportDocument(If(File, ArchivoTxt("PEPJ800101AB1")), data)
        importer.Save(data)
        Assert.Equal("", importer.ErroMessage)
        ' The log id is taken from the first header row; every receipt of the import carries it.
        Return CInt(data.HeaderTable.Rows(0)("IdBitacora"))
    End Function

    ''' <summary>
    ''' A full-layout TXT import of one employee, checked row by row and against its log.
    ''' </summary>
    <Fact>
    Public Sub TxtFileBecomesOneReceiptRowPerMovementAndItsLogEntry()
        Dim id As Integer = ImportaTxt()
        Dim rows As DataRow() = Recibos(id)
        ' One row per detail line, in file order. Header lines FE through RE and the closing FR
        ' produce no rows.
        Assert.Equal({"P", "P", "D", "H", "I", "S", "J", "O"}, rows.Select(Function(r) r("TipoMovimiento").ToString()).ToArray())
        ' The key is RFC + employee number + start date + end date (yyyyMMdd) + FD description:
        ' "PEPJ800101AB1" & "15" & "20170101" & "20170115" & "Pago de nomina quincenal".
        Assert.All(rows, Sub(r) Assert.Equal("PEPJ800101AB1152017010120170115Pago de nomina quincenal", r("ClaveNomina").ToString()))
        ' The first DP has only 9 fields, so its extra reads as 0. The 28-field DP has "5" at
        ' index 8.
        Assert.Equal({0.0, 5.0}, rows.Take(2).Select(Function(r) Val(r("DetExtraNumerico1").ToString())).ToArray())
        ' rows(4) is the DI line, whose type code 014 goes into the shared perception/deduction
        ' column.
        Assert.Equal("014", rows(4)("TipoPercepcion_Deduccion").ToString())
        ' rows(3) is the DH line; the 150.00 comes from index 31 of its tail.
        Assert.Equal(150.0, CDbl(rows(3)("ImportePagadoHorasExtra")))
        Assert.Equal(New Date(2017, 1, 15), CDate(rows(0)("FechaPago")))
        Dim log As CLS_BitacoraInfo = New CLS_BitacoraBAL().GetentityObject(id)
        ' NumRegistros counts the 8 detail rows; NumRecibos counts the single FE group.
        Assert.Equal(8, log.NumRegistros)
        Assert.Equal(1, log.NumRecibos)
        Assert.False(log.HasError)
        ' What the importer wrote reads back: the seniority in its P form, a text interior number.
        Dim read As CLS_ReciboInfo = New CLS_ReciboDAL().GetEntityObjects(id)(0)
        Assert.Equal({"P5Y10M", "B"}, {read.Antiguedad, read.NoInterior})
    End Sub

    ''' <summary>
    ''' Two employees: the short DI, DH and DS layouts the length check accepts beside the long ones, each read at its
    ''' own positions (the tail fields end the line, after the 20 extras in a long one).
    ''' </summary>
    <Fact>
    Public Sub TxtShortAndLongDetailLayoutsAreReadAtTheirOwnPositions()
        ' Returns one employee's header lines, FE through RE, by stopping at the first DP line.
        ' ReadAllLines runs right after ArchivoTxt writes, so the next call's overwrite does not
        ' affect the lines already read.
        Dim grupo = Function(Rfc As String) IO.File.ReadAllLines(ArchivoTxt(Rfc)).TakeWhile(Function(l) Not l.StartsWith("DP|")).ToArray()
        Dim file As String = Path.Combine(Folder, "layouts.txt")
        ' Employee one uses short lines: DI with 8 fields plus a 3-value tail, DH with 8 plus 4, a
        ' bare 6-field DS, and DS with 8 plus 5. Employee two uses 28-field lines plus the same
        ' tails. Two FR lines close the two groups.
        IO.File.WriteAllLines(file, grupo("PEPJ800101AB1").Concat({
            Linea(8, "DI", "014", "014", "Incapacidad", "0", "200.00") & "|2|01|200",
            Linea(8, "DH", "019", "019", "Horas extra", "100.00", "50.00") & "|1|01|2|150.00",
            Linea(6, "DS", "10000", "5", "3000", "0", "10000"),
            Linea(8, "DS", "022", "022", "Prima de antiguedad", "4000", "1000") & "|5000|6|3500|0|5000", "FR"}).Concat(grupo("LOMA750505KT4")).Concat({
            Linea(28, "DI", "014", "014", "Incapacidad", "0", "300.00") & "|3|01|300",
            Linea(28, "DH", "019", "019", "Horas extra", "200.00", "100.00") & "|2|01|4|300.00",
            Linea(28, "DS", "022", "022", "Prima de antiguedad", "6000", "1000") & "|7000|7|4000|0|7000", "FR"}))
        ' Seven rows: I, H, S, S for the first employee, then I, H, S for the second.
        Dim rows As DataRow() = Recibos(ImportaTxt(file))
        Assert.Equal({"I", "H", "S", "S", "I", "H", "S"}, rows.Select(Function(r) r("TipoMovimiento").ToString()).ToArray())
        ' Val turns each cell into a Double, so a type stored as "01" compares as 1.0.
        Dim lee = Function(Row As DataRow, Columnas As String) Columnas.Split(" "c).Select(Function(c) Val(Row(c).ToString())).ToArray()
        Const Incapacidad As String = "DiasIncapacidad TipoIncapacidad DescuentoIncapacidad"
        Const Horas As String = "DiasHorasExtra TipoHorasExtra HorasExtra ImportePagadoHorasExtra"
        Const Separacion As String = "SepTotalPagado SepNumAniosServicio SepUltimoSueldoMensOrd SepIngresoAcumulable SepIngresoNoAcumulable"
        ' The short DI tail "2|01|200" yields 2 days, type 1 and 200. The long DI tail "3|01|300"
        ' must yield 3, 1 and 300 from its later positions.
        Assert.Equal({2.0, 1.0, 200.0}, lee(rows(0), Incapacidad))
        Assert.Equal({3.0, 1.0, 300.0}, lee(rows(4), Incapacidad))
        Assert.Equal({1.0, 1.0, 2.0, 150.0}, lee(rows(1), Horas))
        Assert.Equal({2.0, 1.0, 4.0, 300.0}, lee(rows(5), Horas))
        ' The bare DS takes its five values right after the tag, while the short DS takes them
        ' from its tail. The bare line gives 10000, 5, 3000, 0, 10000.
        Assert.Equal({10000.0, 5.0, 3000.0, 0.0, 10000.0}, lee(rows(2), Separacion))
        Assert.Equal({5000.0, 6.0, 3500.0, 0.0, 5000.0}, lee(rows(3), Separacion))
        Assert.Equal({7000.0, 7.0, 4000.0, 0.0, 7000.0}, lee(rows(6), Separacion))
    End Sub

    ''' <summary>
    ''' Long DS, DI and DH lines keep their own extras (a DP after them has none), and a DI whose incapacity days are
    ''' left empty is logged with the code's message instead of stopping on the numeric column.
    ''' </summary>
    <Fact>
    Public Sub TxtDetailExtrasStayOnTheirRowAndBlankIncapacityDaysAreLogged()
        ' This employee's header lines, FE through RE, as in the layout test.
        Dim grupo As String() = IO.File.ReadAllLines(ArchivoTxt("PEPJ800101AB1")).TakeWhile(Function(l) Not l.StartsWith("DP|")).ToArray()
        ' Sets index 8, which is read back as DetExtraNumerico1, and index 18, which is read back
        ' as DetObservaciones1. The line must have at least 19 fields, which holds for the
        ' 28-field lines used here.
        Dim extras = Function(Line As String, Numero As String, Observacion As String)
                         Dim fields As String() = Line.Split("|"c)
                         fields(8) = Numero : fields(18) = Observacion
                         Return String.Join("|", fields)
                     End Function
        Dim file As String = Path.Combine(Folder, "extras.txt")
        ' The short DP between the long lines has no extras of its own. The expected values show
        ' that it takes nothing over from the DS before it.
        IO.File.WriteAllLines(file, grupo.Concat({
            extras(Linea(28, "DS", "022", "022", "Prima de antiguedad", "4000", "1000"), "9.5", "obs sep") & "|5000|6|3500|0|5000",
            Linea(9, "DP", "001", "001", "Sueldo", "900.00", "100.00"),
            extras(Linea(28, "DI", "014", "014", "Incapacidad", "0", "300.00"), "1.5", "obs inc") & "|3|01|300",
            extras(Linea(28, "DH", "019", "019", "Horas extra", "200.00", "100.00"), "2.5", "obs horas") & "|2|01|4|300.00", "FR"}))
        Dim rows As DataRow() = Recibos(ImportaTxt(file))
        ' Order follows the file: S, P, I, H.
        Assert.Equal({"S", "P", "I", "H"}, rows.Select(Function(r) r("TipoMovimiento").ToString()).ToArray())
        Assert.Equal({9.5, 0.0, 1.5, 2.5}, rows.Select(Function(r) Val(r("DetExtraNumerico1").ToString())).ToArray())
        Assert.Equal({"obs sep", "", "obs inc", "obs horas"}, rows.Select(Function(r) r("DetObservaciones1").ToString()).ToArray())

        file = Path.Combine(Folder, "sindias.txt")
        ' The DI tail "||01|200" leaves the incapacity days empty while type and amount are
        ' present.
        IO.File.WriteAllLines(file, grupo.Concat({Linea(8, "DI", "014", "014", "Incapacidad", "0", "200.00") & "||01|200", "FR"}))
        Dim importer As New CLS_InterfaceTxt_12
        Dim data As CLS_BookDataset = Nothing
        ' ImportDocument alone is enough to create the log. Save is not called, because the file
        ' is expected to carry a fault.
        importer.ImportDocument(file, data)
        Assert.Contains("Verificar el campo DiasIncapacidad", importer.ErroMessage)
        Assert.True(New CLS_BitacoraBAL().GetentityObject(CInt(data.HeaderTable.Rows(0)("IdBitacora"))).HasError)
    End Sub

    <Fact>
    Public Sub TxtFileWithFaultsIsLoggedWithErrorsOrStopped()
        ' The RFC is one character short of the 13-character RFC the other tests use. The importer
        ' reports it in ErroMessage and marks the log as errored instead of throwing.
        Dim file As String = ArchivoTxt("PEPJ800101AB")
        Dim importer As New CLS_InterfaceTxt_12
        Dim data As CLS_BookDataset = Nothing
        importer.ImportDocument(file, data)
        Assert.Contains("RFC", importer.ErroMessage)
        Assert.True(New CLS_BitacoraBAL().GetentityObject(CInt(data.HeaderTable.Rows(0)("IdBitacora"))).HasError)

        ' A line of the wrong length stops the file, naming its line and group.
        Dim largo As String = Path.Combine(Folder, "largo.txt")
        ' Appending "|" gives the GR line a seventh field where the 6-field layout is expected.
        ' The importer throws, and the message names the line tag and group number.
        IO.File.WriteAllLines(largo, IO.File.ReadAllLines(file).Select(Function(l) If(l.StartsWith("GR|"), l & "|", l)))
        ' ThrowsAny accepts any exception type. The importer and dataset from the previous import
        ' are reused.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() importer.ImportDocument(largo, data))
        Assert.Contains("GR en el grupo 1", ex.Message)
        ' Read through or stopped, the file is closed again: it can be written.
        IO.File.AppendAllText(file, "")
        IO.File.AppendAllText(largo, "")
    End Sub

    <Fact>
    Public Sub ExcelSheetBecomesReceiptRowsWithTheirFaultsInErrorMessage()
        Dim sheet As New DataTable("Nomina")
        Dim columns As String() = {"RFC", "NumEmpleado", "RazonSocial", "Moneda", "FormaDePago", "MetodoDePago", "FechaPago", "FechaInicialPago", "FechaFinalPago",
                                   "NumDiasPagados", "ConceptoPago", "TipoNomina", "TipoContrato", "TipoRegimen", "CURP", "PeriodicidadPago", "ClaveEntFed",
                                   "RegistroPatronal", "Banco", "CuentaBancaria", "TipoMovimiento", "TipoPercepcion_Deduccion", "Clave", "Concepto",
                                   "ImporteGravado", "ImporteExento", "Subtotal", "Total", "DiasHorasExtra", "TipoHorasExtra"}
        ' The employee number and the dates are typed cells, as in a workbook made by hand.
        For Each column As String In columns
            ' NumEmpleado as Integer and the Fecha* columns as Date mirror typed cells. The date
            ' strings added below are converted to Date by the DataTable, using the thread's es-MX
            ' culture.
            sheet.Columns.Add(column, If(column = "NumEmpleado", GetType(Integer), If(column.StartsWith("Fecha"), GetType(Date), GetType(String))))
        Next
        ' A random six-digit employee number keeps the key of these rows distinct across runs.
        Dim empleado As Integer = New Random().Next(100000, 999999)
        ' Row 1 uses unpadded codes ("1", "2", "4"). The assertions expect them padded to
        ' catalogue form, as with bank "2" becoming "002" and perception "1" becoming "001". Its
        ' 28 values leave the last two columns DBNull.
        sheet.Rows.Add("PEPJ800101AB1", empleado, "JUAN PEREZ", "MXN", "99", "PUE", "15/01/2017", "01/01/2017", "15/01/2017", "15", "Quincena", "O", "1", "2",
                       "PEPJ800101HNLRRN09", "4", "NLE", "A1234567890", "2", "002010077777777771", "P", "1", "1", "Sueldo", "900.00", "100.00", "1000.00", "900.00")
        ' Row 2 has an empty CURP, bank 999, which is missing from the catalogue, and an account
        ' that differs from row 1's only in its last digit. Only row 2's account is expected to
        ' fail the control check.
        sheet.Rows.Add("PEPJ800101AB1", empleado, "JUAN PEREZ", "MXN", "99", "PUE", "15/01/2017", "01/01/2017", "15/01/2017", "15", "Quincena", "O", "01", "02",
                       "", "04", "NLE", "A1234567890", "999", "002010077777777772", "D", "002", "002", "ISR", "100.00", "0", "1000.00", "900.00")
        ' Blank cells the rules ask for (the employer registration of contract 01, the bank of an account) and negative days.
        sheet.Rows.Add("PEPJ800101AB1", empleado, "JUAN PEREZ", "MXN", "99", "PUE", "15/01/2017", "01/01/2017", "15/01/2017", "15", "Quincena", "O", "01", "02",
                       "PEPJ800101HNLRRN09", "04", "NLE", Nothing, Nothing, "12345678901", "H", "019", "019", "Horas extra", "100.00", "0", "1000.00", "900.00", "-2", "01")
        Dim file As String = Path.Combine(Folder, "nomina.xlsx")
        BusinessLayer.CLS_Excel.Save2ExcelFile(sheet, file)

        Dim importer As New CLS_InterfaceExcel_12
        Dim data As CLS_BookDataset = Nothing
        importer.ImportDocument(file, data)
        ' The Excel importer saves through SaveDocument, whereas the TXT importer uses Save.
        importer.SaveDocument(data)

        Dim rows As DataRow() = Recibos(CInt(data.HeaderTable.Rows(0)("IdBitacora")))
        ' Faulty rows are stored with their ErrorMessage rather than dropped, so all three are
        ' present.
        Assert.Equal(3, rows.Length)
        Assert.Equal("PEPJ800101AB1" & empleado & "2017010120170115Quincena", rows(0)("ClaveNomina").ToString())
        Assert.Equal("002", rows(0)("Banco").ToString())
        Assert.Equal("001", rows(0)("TipoPercepcion_Deduccion").ToString())
        Assert.Equal("99", rows(0)("FormaPago").ToString())
        ' The message argument shows the stored text if row 1 unexpectedly has one.
        Assert.True(IsDBNull(rows(0)("ErrorMessage")), rows(0)("ErrorMessage").ToString())
        Assert.Contains("CURP", rows(1)("ErrorMessage").ToString())
        Assert.Contains("no existe en el catalogo de bancos", rows(1)("ErrorMessage").ToString())
        Assert.Contains("control de la CLABE es incorrecto", rows(1)("ErrorMessage").ToString())
        Assert.Contains("no debe ir vacio si el TipoContrato es entre 01 y 08", rows(2)("ErrorMessage").ToString())
        Assert.Contains("el campo banco esta vacio y especifico una cuenta bancaria", rows(2)("ErrorMessage").ToString())
        Assert.Contains("DiasHorasExtra del NumEmpleado " & empleado & " debe ser mayor a cero", rows(2)("ErrorMessage").ToString())
        ' The log counts all three rows, the faulty ones included.
        Assert.Equal(3, New CLS_BitacoraBAL().GetentityObject(CInt(rows(0)("IdBitacora"))).NumRegistros)
    End Sub

    <Fact>
    Public Sub XmlPreviewMarksStampedPayrollValidAndUnstampedInvalid()
        ' ArchivoXml reads the company RFC, so a company must exist first.
        Empresa()
        Dim grid As DataTable = VistaPrevia()
        Dim row As DataRow = New CLS_ImportXml2ReciboBAL().GetXmlFileInfo(grid.NewRow(), ArchivoXml(Tag, 41, Guid.NewGuid().ToString()))
        Assert.Equal(ShowInXml.Valid.ToString(), row("IsValid").ToString())
        Assert.Equal(Tag, row("Serie").ToString())
        ' The employee number comes from the nomina12:Receptor element of the complement.
        Assert.Equal("15", row("NumEmpleado").ToString())

        ' No UUID and no stamp element: the preview rejects the file with its own message.
        row = New CLS_ImportXml2ReciboBAL().GetXmlFileInfo(grid.NewRow(), ArchivoXml(Tag, 42, "", False))
        Assert.Equal(ShowInXml.inValid.ToString(), row("IsValid").ToString())
        Assert.Equal("El comprobante no está timbrado", row("ResultMessage").ToString())
    End Sub

    <Fact>
    Public Sub StampedXmlIsSavedAsVoucherWithItsProcessedReceiptRows()
        Empresa()
        ' The serie is created for the eFact_Operaciones book. The NextFolio assertion below reads
        ' it back.
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        Dim file As String = ArchivoXml(Tag, 41, uuid)

        ' ImportXML returns 0 for a successful import.
        Assert.Equal(0, New CLS_ImportXml2ReciboBAL().ImportXML(file))

        Dim voucher As CLS_ComprobanteInfo = New ComprobanteBAL().GetComprobante(uuid)
        Assert.Equal(900D, voucher.Total)
        Assert.Equal("PEPJ800101AB1", voucher.ReceptorRfc)
        ' Receipts are looked up by serie and folio joined: Tag "AB12CD" with folio 41 gives
        ' "AB12CD41".
        Dim rows As DataTable = New CLS_ReciboBAL().GetRecibosBySeriesFolios(Tag & "41")
        ' Select with sort "TipoMovimiento" orders the rows ascending, so D comes before P
        ' whatever order they were saved in.
        Assert.Equal({"D", "P"}, rows.Select("", "TipoMovimiento").Select(Function(r) r("TipoMovimiento").ToString()).ToArray())
        Assert.All(rows.Select(), Sub(r)
                                      Assert.Equal(voucher.Id, CInt(r("ComprobanteId")))
                                      Assert.Equal(1, CInt(r("Procesado")))
                                      Assert.Equal("Importado OK", r("ErrorMessage").ToString())
                                  End Sub)
        ' After importing folio 41, the serie's NextFolio is expected to be 41.
        Assert.Equal(41L, New LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.CLS_SerieBAL().GetSeriesBySerie(Tag).NextFolio)
        ' The file is now in the database: its preview says so.
        Assert.Equal("Ya existe el comprobante en la base de datos.", New CLS_ImportXml2ReciboBAL().GetXmlFileInfo(VistaPrevia().NewRow(), file)("ResultMessage").ToString())
        ' Its original string is the 3.3 one.
        Assert.StartsWith("||3.3|" & Tag & "|41|2017-01-15T10:00:00|99|00001000000400000000|1000.00|", voucher.OriginalString)

        ' A stamped 3.2 file (payroll complement 1.1) that the preview accepts is saved through the 3.2 model.
        uuid = Guid.NewGuid().ToString().ToUpperInvariant()
        ' A 3.2 layout with lowercase attribute names and complement 1.1 carried as attributes of
        ' Nomina. The issuer RFC is taken from the first voucher so that it matches the stored
        ' company. Folio 7.
        file = Path.Combine(Folder, "recibo32.xml")
        IO.File.WriteAllText(file, String.Format(
"<?xml version=""1.0"" encoding=""utf-8""?>
<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:nomina=""http://www.sat.gob.mx/nomina"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" version=""3.2"" serie=""{0}"" folio=""7"" fecha=""2017-01-15T10:00:00"" sello=""SELLO"" formaDePago=""En una sola exhibicion"" noCertificado=""00001000000400000000"" subTotal=""1000.00"" descuento=""100.00"" Moneda=""MXN"" total=""900.00"" tipoDeComprobante=""egreso"" metodoDePago=""NA"" LugarExpedicion=""MONTERREY"">
 <cfdi:Emisor rfc=""{1}"" nombre=""EMPRESA""><cfdi:DomicilioFiscal calle=""CALLE UNO"" municipio=""MONTERREY"" estado=""NUEVO LEON"" pais=""MEXICO"" codigoPostal=""64000""/><cfdi:ExpedidoEn pais=""MEXICO"" codigoPostal=""64000""/><cfdi:RegimenFiscal Regimen=""601""/></cfdi:Emisor>
 <cfdi:Receptor rfc=""PEPJ800101AB1"" nombre=""JUAN PEREZ""><cfdi:Domicilio pais=""MEXICO""/></cfdi:Receptor>
 <cfdi:Conceptos><cfdi:Concepto cantidad=""1"" unidad=""ACT"" descripcion=""Pago de nomina"" valorUnitario=""1000.00"" importe=""1000.00""/></cfdi:Conceptos>
 <cfdi:Impuestos totalImpuestosRetenidos=""100.00""><cfdi:Retenciones><cfdi:Retencion impuesto=""ISR"" importe=""100.00""/></cfdi:Retenciones></cfdi:Impuestos>
 <cfdi:Complemento>
  <nomina:Nomina Version=""1.1"" RegistroPatronal=""A1234567890"" NumEmpleado=""15"" CURP=""PEPJ800101HNLRRN09"" TipoRegimen=""2"" FechaPago=""2017-01-15"" FechaInicialPago=""2017-01-01"" FechaFinalPago=""2017-01-15"" NumDiasPagados=""15"" PeriodicidadPago=""quincenal"">
   <nomina:Percepciones TotalGravado=""900"" TotalExento=""100""><nomina:Percepcion TipoPercepcion=""001"" Clave=""001"" Concepto=""Sueldo"" ImporteGravado=""900"" ImporteExento=""100""/></nomina:Percepciones>
   <nomina:Deducciones TotalGravado=""100"" TotalExento=""0""><nomina:Deduccion TipoDeduccion=""002"" Clave=""002"" Concepto=""ISR"" ImporteGravado=""100"" ImporteExento=""0""/></nomina:Deducciones>
  </nomina:Nomina>
  <tfd:TimbreFiscalDigital version=""1.0"" UUID=""{2}"" FechaTimbrado=""2017-01-15T10:05:00"" selloCFD=""S"" noCertificadoSAT=""1"" selloSAT=""S""/>
 </cfdi:Complemento>
</cfdi:Comprobante>", Tag, voucher.EmisorRFC, uuid))
        Assert.Equal(ShowInXml.Valid.ToString(), New CLS_ImportXml2ReciboBAL().GetXmlFileInfo(VistaPrevia().NewRow(), file)("IsValid").ToString())
        Assert.Equal(0, New CLS_ImportXml2ReciboBAL().ImportXML(file))
        voucher = New ComprobanteBAL().GetComprobante(uuid)
        ' Total formatted with "0" gives "900", independent of culture decimals.
        Assert.Equal({"3.2", "PEPJ800101AB1", "900"}, {voucher.Version, voucher.ReceptorRfc, voucher.Total.ToString("0")})
        ' For 3.2 the expected string has the date and then the voucher type right after the
        ' version.
        Assert.StartsWith("||3.2|2017-01-15T10:00:00|egreso|", voucher.OriginalString)
        rows = New CLS_ReciboBAL().GetRecibosBySeriesFolios(Tag & "7")
        ' One perception row and one deduction row, both linked to the 3.2 voucher.
        Assert.Equal(2, rows.Rows.Count)
        Assert.All(rows.Select(), Sub(r) Assert.Equal(voucher.Id, CInt(r("ComprobanteId"))))
    End Sub

    ''' <summary>
    ''' The vouchers of the stamped receipts paid in a range get their QR codes; a range without receipts finds none.
    ''' </summary>
    <Fact>
    Public Sub QrCodesAreMadeForTheVouchersOfTheReceiptsPaidInARange()
        Empresa()
        DalvatixTests.NewSerie(Tag, New CLS_Book().GetId("eFact_Operaciones"))
        Dim uuid As String = Guid.NewGuid().ToString().ToUpperInvariant()
        ' The voucher is imported with payment date 2017-01-15, so it falls inside the January
        ' 2017 range below.
        Assert.Equal(0, New CLS_ImportXml2ReciboBAL().ImportXML(ArchivoXml(Tag, 41, uuid)))
        Dim voucher As CLS_ComprobanteInfo = New ComprobanteBAL().GetComprobante(uuid)
        Dim dal As New CLS_ReciboDAL

        ' No stamped receipt was paid in 2016, so nothing is made and the call returns False.
        Assert.False(dal.CreateQrCodesxDates(New Date(2016, 1, 1), New Date(2016, 12, 31)))
        Assert.True(dal.CreateQrCodesxDates(New Date(2017, 1, 1), New Date(2017, 1, 31)))

        ' Exactly one QR row belongs to this voucher, even if other tests' receipts fall in the
        ' same range.
        Assert.Equal(1, CInt(SqlHelper.ExecuteScalar(String.Format("SELECT COUNT(*) FROM eFact_QRCode WHERE NUM_DOC > 0 AND ComprobanteId = {0} AND ComprobanteBookId = {1}",
                                                                   voucher.Id, voucher.ComprobanteBookId), [GLOBAL].CONFIG.SystemConnectionString)))
    End Sub

    <Fact>
    Public Sub ReceiptsAreLinkedToTheirVoucherFoundCancelledAndDeleted()
        Dim dal As New CLS_ReciboDAL
        ' Save returns the new log id, which every inserted receipt carries.
        Dim bitacora As Integer = New CLS_BitacoraBAL().Save(New CLS_BitacoraInfo With {.NombreArchivo = "dal", .FechaImportacion = Now})
        Dim ids As New List(Of Integer)
        For Each movimiento As String In {"P", "D"}
            ' Insert returns the receipt id. The two ids are joined with commas for Update.
            ids.Add(dal.Insert(New CLS_ReciboInfo With {.RFC = "PEPJ800101AB1", .NumEmpleado = Tag, .ClaveNomina = "K" & Tag, .TipoMovimiento = movimiento, .Total = 900D,
                                                          .FechaPago = New Date(2017, 1, 15), .FechaInicialPago = New Date(2017, 1, 1), .FechaFinalPago = New Date(2017, 1, 15),
                                                          .FechaInicioRelLaboral = New Date(2010, 1, 1), .IdBitacora = bitacora, .Banco = "002"}))
        Next
        ' The key is not reported as existing while its receipts are unlinked. It is after Update.
        Assert.False(dal.ClaveNominaExists("K" & Tag))
        ' Links both receipts: 77 is read back as their ComprobanteId, and Tag & "9" is the
        ' serie-folio key for serie Tag with folio "9". The return counts the two updated rows.
        Assert.Equal(2, dal.Update(77, 5, String.Join(",", ids), Tag & "9", Tag, "9"))

        Assert.True(dal.ClaveNominaExists("K" & Tag))
        Assert.Equal(2, dal.GetRecibosBySeriesFolios(Tag & "9").Rows.Count)
        Dim read As List(Of CLS_ReciboInfo) = dal.GetEntityObjects(bitacora)
        Assert.Equal("002", read(0).Banco)
        Assert.Equal(77, read(1).ComprobanteId)
        Assert.Equal(New Date(2017, 1, 15), read(0).FechaPago)
        ' Empty filters with a January 2017 range. The result is narrowed to this test's employee
        ' number, which is the Tag.
        Assert.Equal(2, dal.GetRecibosTimbrados("", "", "", "", "", "2017-01-01", "2017-01-31").Select("NumEmpleado = '" & Tag & "'").Length)

        ' The same 77 and 5 pair with the RFC marks both rows cancelled. After that, the
        ' serie-folio lookup finds neither.
        Assert.Equal(2, dal.SetCancelledRecibo(77, 5, "PEPJ800101AB1"))
        Assert.Equal(0, dal.GetRecibosBySeriesFolios(Tag & "9").Rows.Count)
        ' Delete reports one row removed, leaving one receipt under the log.
        Assert.Equal(1, dal.Delete(ids(0)))
        Assert.Single(dal.GetEntityObjects(bitacora))
    End Sub

    <Fact>
    Public Sub DepurateTablePurgesUnprocessedReceiptsAndRecountsTheirLog()
        ' The TXT import leaves eight unprocessed receipts under this log.
        Dim id As Integer = ImportaTxt()
        ' A processed receipt stays, even one not yet linked to its voucher.
        Dim bitacora As Integer = New CLS_BitacoraBAL().Save(New CLS_BitacoraInfo With {.NombreArchivo = "procesado", .FechaImportacion = Now})
        ' A processed row with no ComprobanteId, under its own log.
        Functions.InsertinBook("eRecibos", New List(Of CLS_FieldValues) From {New CLS_FieldValues("IdBitacora", bitacora), New CLS_FieldValues("Procesado", 1)}, Nothing)

        ' DepurateTable returns True for a completed purge.
        Assert.True(New CLS_ReciboDAL().DepurateTable())

        ' The unprocessed rows of the import are gone, while the processed one survives.
        Assert.Empty(Recibos(id))
        Assert.Single(Recibos(bitacora))
        Dim log As CLS_BitacoraInfo = New CLS_BitacoraBAL().GetentityObject(id)
        ' The log is recounted to zero rows and marked complete.
        Assert.Equal(0, log.NumRegistros)
        Assert.True(log.Completo)
    End Sub

End Class
