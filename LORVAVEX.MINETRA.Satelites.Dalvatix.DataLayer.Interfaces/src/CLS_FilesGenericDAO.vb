' Imports pipe-delimited text files from the configured input directory and turns them into
' invoice operations or payment complements, which are then inserted. ImportDocuments scans for
' .dig header files. Each one needs a matching .cpo detail file and may have a .com foreign-trade
' file. The three are parsed into one operation object, moved into a monthly archive folder named
' after the document series, and passed to Insert. Only when no .dig file is found does it read
' .pag payment files, group their H and D lines into payments and pass them to InsertPago. Errors
' are handled per file: readers are closed, the file goes to an error folder, a notice is sent and
' the loop continues with the next file.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer.Complementos
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects.Complementos
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Reports
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.GLOBAL
Imports LORVAVEX.PROCNASA.DataAccess
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports LORVAVEX.PROCNASA.EntityObjects

''' <summary>
''' Insert, InsertPago, GetStringValue, GetDecimalValue and SetNewMensaje are not declared in this
''' class, and it keeps no fields of its own. Every method therefore works only from its arguments,
''' the global gSystemConfig and the connection-string properties.
''' </summary>
Public Class CLS_FilesGenericDAO
    Inherits CLS_GenericSQLInterfaseDAO

    ''' <summary>
    ''' Hands the connection string to the base constructor and does nothing else, so an instance
    ''' carries no state beyond what the base class keeps.
    ''' </summary>
    Public Sub New(ByVal SQLConnString As String)
        MyBase.New(SQLConnString)
    End Sub

    ''' <summary>
    ''' Runs one import pass over the input directory. A .dig batch and a .pag batch are never
    ''' handled in the same call: .pag files wait until a pass finds no .dig files at all. Problems
    ''' with a single file are caught inside the per-file loop and do not stop the pass.
    ''' Configuration or directory errors reach the outer catch and are rethrown.
    ''' </summary>
    Public Sub ImportDocuments()
        Dim mConfigInfo As CLS_ConfiguracionInfo
        Dim mConfigBAL As CLS_ConfiguracionBAL

        Try
            ' These preconditions are checked before any file access. A missing gSystemConfig or
            ' an empty InputDirectory stops the whole pass through the outer catch, which adds the
            ' method-name prefix to the message.
            If gSystemConfig Is Nothing Then Throw New Exception("Debe completar la configuración de la interface.")

            If String.IsNullOrEmpty(gSystemConfig.InputDirectory) Then Throw New Exception("Debe indicar el directorio de entrada de la interface.")

            mConfigInfo = New CLS_ConfiguracionInfo
            mConfigBAL = New CLS_ConfiguracionBAL

            ' The object created two lines above is replaced here. Only InterfaseType is read from
            ' the loaded configuration: in multi-company mode the emisor RFC is taken from the
            ' file, and otherwise from the company record.
            mConfigInfo = mConfigBAL.LoadConfiguracionInterfase

            ' FolderName is declared outside both file loops, so every catch sees whatever was
            ' last assigned to it. That is this file's archive folder if it was reached, an
            ' earlier file's folder, or empty when nothing has been set yet in this pass.
            Dim FolderName As String = ""
            ' GetFiles searches only the top directory. With a three-letter extension pattern it
            ' can also return names whose extension merely begins with ".dig", which is why the
            ' extension is compared again, ignoring case, before a file is processed.
            Dim Files As String() = Directory.GetFiles(gSystemConfig.InputDirectory, "*.dig")
            Dim EmpresaDestinoPath As String = ""

            ' Verificar que haya elementos para procesar
            If Not Files Is Nothing AndAlso Files.Length > 0 Then
                ' Variables para manejar los distitos tipos de archivos
                Dim FileInfo As FileInfo

                ' Each header file is handled inside its own Try, so a malformed file ends in the
                ' error path while later files in the array are still processed.
                For Each FullFileName As String In Files
                    ' Crear objeto tipo FileInfo a partir de cada archivo
                    FileInfo = New FileInfo(FullFileName)
                    ' The readers are declared per iteration and start as Nothing, so the catch
                    ' block can tell which of them were actually opened and close only those.
                    Dim fencabezado As System.IO.StreamReader = Nothing
                    Dim fdetalle As System.IO.StreamReader = Nothing
                    Dim FComercioExterior As System.IO.StreamReader = Nothing
                    Dim FirstFile As String = ""

                    Try
                        ' Verificar la extensión (debe ser .dig)
                        If String.Compare(FileInfo.Extension, ".dig", True) = 0 Then
                            Dim EmpresaMainFullFileName As String = FileInfo.FullName
                            ' Companion file names are derived by replacing the extension text in
                            ' the full path. For example, C:\in\F1.dig gives C:\in\F1.cpo for the
                            ' detail file and C:\in\F1.com for the optional foreign-trade file.
                            Dim EmpresaDetailFullFileName As String = Replace(FileInfo.FullName, FileInfo.Extension, ".cpo")
                            Dim ComExt As String = Replace(FileInfo.FullName, FileInfo.Extension, ".com")
                            FirstFile = EmpresaMainFullFileName

                            ' Verificar que haya un archivo de encabezado y uno de detalle
                            If File.Exists(EmpresaMainFullFileName) AndAlso File.Exists(EmpresaDetailFullFileName) Then

                                ' Header and detail files use the encoding chosen by the
                                ' configured Encoding code through GetEncodingType. Any unknown
                                ' code falls back to the system default encoding.
                                fencabezado = New System.IO.StreamReader(EmpresaMainFullFileName, GetEncodingType(gSystemConfig.Encoding))
                                fdetalle = New System.IO.StreamReader(EmpresaDetailFullFileName, GetEncodingType(gSystemConfig.Encoding))

                                ' The foreign-trade file is optional and is always read with the
                                ' system default encoding, whatever encoding the configuration
                                ' sets for the other two files.
                                If File.Exists(ComExt) Then FComercioExterior = New StreamReader(ComExt, System.Text.Encoding.Default)

                                If Not fencabezado Is Nothing Then
                                    Dim mItems As String()
                                    ' The whole header file is read as one string and split on
                                    ' pipes, so line breaks are not separators and the file is
                                    ' treated as a single record. mItems(1) is indexed directly
                                    ' below, so a header with fewer than two elements throws and
                                    ' goes to the error path.
                                    Dim mTXTString As String = fencabezado.ReadToEnd

                                    If Not mTXTString Is Nothing Then
                                        ' Crear un objeto con la misma estructura que el perfil
                                        mItems = mTXTString.Split("|")

                                        ' Crear objeto de operación
                                        Dim Operacion As New LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects.CLS_InterfaseGenericOperationInfo
                                        Dim newPathDocumentoFiscal As String
                                        Dim newPathTXTFiscal As String

                                        ' The value at index 1 selects the layout. The text "3.3"
                                        ' uses the newer positions, and anything else uses the
                                        ' older layout, where every field sits two positions
                                        ' earlier and many trailing fields are optional.
                                        If mItems(1) = "3.3" Then
                                            '30/04/2021
                                            'Se modifica para que el rfc del emisor se lea de la configuración de la interface y se coloque en este campo para que sea más fácil la búsqueda.
                                            'CP-400 CP-440 CP-434
                                            With Operacion
                                                ' The emisor RFC comes from field 2 only in
                                                ' multi-company mode; otherwise it is looked up from
                                                ' the company record. GetCompanyEmisorRfc returns an
                                                ' empty string when that lookup fails.
                                                .RfcEmisor = IIf(mConfigInfo.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.MultiEmpresa, GetStringValue(mItems, 2), GetCompanyEmisorRfc())
                                                .Version = GetStringValue(mItems, 1) 'CP-434
                                                .TipoComprobante.Descripcion = GetStringValue(mItems, 3)
                                                .FolioNumber = GetDecimalValue(mItems, 4)
                                                .FolioSerie = GetStringValue(mItems, 5)
                                                ' Convert.ToInt32 on a Decimal rounds to the nearest
                                                ' integer, with ties going to the even number. A
                                                ' branch field of 6.5 becomes 6 and 7.5 becomes 8.
                                                .Sucursal.Id = Convert.ToInt32(GetDecimalValue(mItems, 6))
                                                .FormaPago = GetStringValue(mItems, 8)
                                                .CondicionesPago = GetStringValue(mItems, 9)
                                                .MetodoPago = GetStringValue(mItems, 10)
                                                .MotivoDescuento = GetStringValue(mItems, 11)
                                                .Moneda = GetStringValue(mItems, 12)
                                                .Paridad = GetDecimalValue(mItems, 13)
                                                .NumeroControl = GetStringValue(mItems, 14)
                                                .NumeroOrden = GetStringValue(mItems, 15)
                                                .NumeroRemision = GetStringValue(mItems, 16)
                                                .TipoRelacionCFDIRelacionado = GetStringValue(mItems, 17)
                                                .UUIDCFDIRelacionado = GetStringValue(mItems, 18)
                                                .Receptor.ClaveCliente = GetStringValue(mItems, 19)
                                                .Receptor.Rfc = GetStringValue(mItems, 20)
                                                .Receptor.NombreComercial = GetStringValue(mItems, 21)
                                                .Receptor.RazonSocial = GetStringValue(mItems, 22)
                                                .Receptor.DomicilioFical.Calle = GetStringValue(mItems, 23)
                                                .Receptor.DomicilioFical.noExterior = GetStringValue(mItems, 24)
                                                .Receptor.DomicilioFical.noInterior = GetStringValue(mItems, 25)
                                                .Receptor.DomicilioFical.Referencia = GetStringValue(mItems, 26)
                                                .Receptor.DomicilioFical.Colonia = GetStringValue(mItems, 27)
                                                .Receptor.DomicilioFical.Localidad = GetStringValue(mItems, 28)
                                                .Receptor.DomicilioFical.Municipio = GetStringValue(mItems, 29)
                                                .Receptor.DomicilioFical.Estado = GetStringValue(mItems, 30)
                                                .Receptor.DomicilioFical.Pais = GetStringValue(mItems, 31)
                                                .Receptor.DomicilioFical.CodigoPostal = GetStringValue(mItems, 32)
                                                .Receptor.Email = GetStringValue(mItems, 33)
                                                .EntregarA.NombreComercial = GetStringValue(mItems, 34)
                                                .EntregarA.RazonSocial = GetStringValue(mItems, 35)
                                                .EntregarA.DomicilioFical.Calle = GetStringValue(mItems, 36)
                                                .EntregarA.DomicilioFical.Estado = GetStringValue(mItems, 37)
                                                .EntregarA.DomicilioFical.Pais = GetStringValue(mItems, 38)
                                                .ResidenciaFiscal = GetStringValue(mItems, 39)
                                                .NumRegIdTrib = GetStringValue(mItems, 40)
                                                .UsoCFDI = GetStringValue(mItems, 41)
                                                .Subtotal = GetDecimalValue(mItems, 42)
                                                .DescuentoPorciento = GetDecimalValue(mItems, 43)
                                                .DescuentoImporte = GetDecimalValue(mItems, 44)
                                                .IepsPorciento = GetDecimalValue(mItems, 45)
                                                .IepsImporte = GetDecimalValue(mItems, 46)
                                                .ISHPorciento = GetDecimalValue(mItems, 47)
                                                .ISHImporte = GetDecimalValue(mItems, 48)
                                                .IvaRetenido = GetDecimalValue(mItems, 49)
                                                .IsrRetenido = GetDecimalValue(mItems, 50)
                                                .TasaIva = GetDecimalValue(mItems, 51)
                                                .TotalIva = GetDecimalValue(mItems, 52)
                                                .TotalImporte = GetDecimalValue(mItems, 53)
                                                .Estatus = GetStringValue(mItems, 54)
                                                .Observaciones1 = GetStringValue(mItems, 55)
                                                .Observaciones2 = GetStringValue(mItems, 56)
                                                .Observaciones3 = GetStringValue(mItems, 57)
                                                .Observaciones4 = GetStringValue(mItems, 58)
                                                .Observaciones5 = GetStringValue(mItems, 59)
                                                .Observaciones6 = GetStringValue(mItems, 60)
                                                .Observaciones7 = GetStringValue(mItems, 61)
                                                .Observaciones8 = GetStringValue(mItems, 62)
                                                .Observaciones9 = GetStringValue(mItems, 63)
                                                .Observaciones10 = GetStringValue(mItems, 64)
                                                .ExtraNumerico1 = GetDecimalValue(mItems, 65)
                                                .ExtraNumerico2 = GetDecimalValue(mItems, 66)
                                                .ExtraNumerico3 = GetDecimalValue(mItems, 67)
                                                .ExtraNumerico4 = GetDecimalValue(mItems, 68)
                                                .ExtraNumerico5 = GetDecimalValue(mItems, 69)
                                                .ExtraNumerico6 = GetDecimalValue(mItems, 70)
                                                .ExtraNumerico7 = GetDecimalValue(mItems, 71)
                                                .ExtraNumerico8 = GetDecimalValue(mItems, 72)
                                                .ExtraNumerico9 = GetDecimalValue(mItems, 73)
                                                .ExtraNumerico10 = GetDecimalValue(mItems, 74)
                                                ' Only the exact value 1 marks the operation as
                                                ' editable; 0, 2 or an empty field all give False.
                                                .esEditable = IIf(GetDecimalValue(mItems, 75) = 1, True, False)
                                                .NumCtaPago = GetStringValue(mItems, 76)
                                                .SerieFolioFiscalOriginal = GetStringValue(mItems, 77)
                                                .FolioFiscalOriginal = GetStringValue(mItems, 78)
                                                .MontoFolioFiscalOriginal = GetDecimalValue(mItems, 79)
                                                ' An empty or "0" field 80 stores a fixed default
                                                ' date string instead of parsing. Any other value
                                                ' goes through CLS_DateTime.ParseExact, whose
                                                ' accepted format is defined in that class.
                                                If GetStringValue(mItems, 80) = "" OrElse GetStringValue(mItems, 80) = "0" Then
                                                    .FechaFolioFiscalOriginal = "01/01/01"
                                                Else
                                                    .FechaFolioFiscalOriginal = LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(GetStringValue(mItems, 80))
                                                End If
                                                ' MontoCFDisRelacionados is assigned the raw text of
                                                ' field 81, not a value read through GetDecimalValue
                                                ' like the other amounts.
                                                .MontoCFDisRelacionados = GetStringValue(mItems, 81)
                                                ' The header file's name, with its extension, is
                                                ' stored on the operation, which links the inserted
                                                ' record to the archived file.
                                                .DalvatixFileNameTXT = FileInfo.Name
                                                '16/09/2020
                                                'cuando es Hotel, las dos últimas columnas las toma
                                                'de ExtraNumerico1 y ExtraNumerico2
                                                If gSystemConfig.SucursalPrefix = "HOTEL" Then
                                                    ' In hotel mode the ISH values read from fields 47
                                                    ' and 48 are overwritten by the first two extra
                                                    ' numeric fields. This must stay after the
                                                    ' ExtraNumerico assignments, or the values copied
                                                    ' would not yet be loaded.
                                                    .ISHPorciento = .ExtraNumerico1
                                                    .ISHImporte = .ExtraNumerico2
                                                End If

                                                '29/10/2021
                                                'Cuando el rfc emisor sea EMI010101AB1 y el receptor REC020202CD2 , arreglar los formatos de fecha en observaciones 2 y 4
                                                If .RfcEmisor = "EMI010101AB1" AndAlso .Receptor.Rfc = "REC020202CD2" Then
                                                    ' For one specific emisor and receptor RFC pair,
                                                    ' both observation fields are rewritten from three
                                                    ' two-character groups. For example, text "aabbcc"
                                                    ' becomes "20cc-bb-aa". A value shorter than six
                                                    ' characters makes Substring throw, which sends the
                                                    ' whole file to the error path.
                                                    .Observaciones2 = $"20{.Observaciones2.Substring(4, 2)}-{.Observaciones2.Substring(2, 2)}-{.Observaciones2.Substring(0, 2)}"
                                                    .Observaciones4 = $"20{.Observaciones4.Substring(4, 2)}-{.Observaciones4.Substring(2, 2)}-{.Observaciones4.Substring(0, 2)}"
                                                End If

                                                If Not String.IsNullOrEmpty(gSystemConfig.MessageToClient) Then
                                                    ' When a client message is configured, it is
                                                    ' appended to observation 3 after a single space.
                                                    ' This happens even when observation 3 is empty,
                                                    ' leaving a leading space.
                                                    .Observaciones3 += " " & gSystemConfig.MessageToClient
                                                End If

                                                ' Index 82 is not read. IDCliente comes from index
                                                ' 83 and needs at least 84 elements, and
                                                ' ImpuestosLocales comes from index 84 and needs 85.
                                                ' For example, a header split into 84 elements sets
                                                ' IDCliente but leaves ImpuestosLocales at its
                                                ' default.
                                                If mItems.Length > 83 Then
                                                    .IDCliente = Convert.ToInt32(GetDecimalValue(mItems, 83))
                                                    If mItems.Length > 84 Then
                                                        .ImpuestosLocales = GetStringValue(mItems, 84)
                                                    End If
                                                End If
                                            End With

                                            ' Unlike the header, the detail file is read line by
                                            ' line. Each accepted line becomes one
                                            ' CLS_OperacionDetalleInfo, added to Operacion.Detalle
                                            ' in file order.
                                            Do While Not fdetalle.EndOfStream

                                                Dim detalleF As String = fdetalle.ReadLine
                                                Dim lineaArray As String() = Split(detalleF, "|")

                                                ' Blank lines, and lines whose first character is
                                                ' not a pipe, are skipped silently. On an accepted
                                                ' line, index 0 is the empty text before the leading
                                                ' pipe and index 1 is not read, so the first mapped
                                                ' value sits at index 2.
                                                If Not lineaArray Is Nothing AndAlso (detalleF.Trim <> String.Empty AndAlso detalleF.Substring(0, 1) = "|") Then
                                                    ' Crear objeto Detalle de operación
                                                    Dim DetalleOperacion As New CLS_OperacionDetalleInfo

                                                    ' Llenar objeto Detalle de operación
                                                    With DetalleOperacion
                                                        .ClaveProdServ = GetStringValue(lineaArray, 2)
                                                        .Cantidad = GetDecimalValue(lineaArray, 3)
                                                        .ClaveUnidad = GetStringValue(lineaArray, 4)
                                                        ' A purely numeric unit description is replaced by
                                                        ' the text "NO APLICA". For example, "12" becomes
                                                        ' "NO APLICA" while "PZA" is kept as sent.
                                                        .Unidades = IIf(IsNumeric(GetStringValue(lineaArray, 5)), "NO APLICA", GetStringValue(lineaArray, 5))
                                                        .Identificacion = GetStringValue(lineaArray, 6)
                                                        .Codigo = GetStringValue(lineaArray, 7)
                                                        .Descripcion = GetStringValue(lineaArray, 8)
                                                        .ValorUnitario = GetDecimalValue(lineaArray, 9)
                                                        .DescuentoPorciento = GetDecimalValue(lineaArray, 10)
                                                        .DescuentoImporte = GetDecimalValue(lineaArray, 11)
                                                        .IvaPorciento = GetDecimalValue(lineaArray, 12)
                                                        .IvaImporte = GetDecimalValue(lineaArray, 13)
                                                        .IepsPorcentaje = GetDecimalValue(lineaArray, 14)
                                                        .IepsImporte = GetDecimalValue(lineaArray, 15)
                                                        .Importe = GetDecimalValue(lineaArray, 16)
                                                        .IVARetPorcentaje = GetDecimalValue(lineaArray, 17)
                                                        .IVARetImporte = GetDecimalValue(lineaArray, 18)
                                                        .ISRRetPorcentaje = GetDecimalValue(lineaArray, 19)
                                                        .ISRRetImporte = GetDecimalValue(lineaArray, 20)
                                                        ' For the three customs fields, a literal "0" means
                                                        ' no value and is stored as an empty string. Any
                                                        ' other text, including an empty field, is kept as
                                                        ' received.
                                                        .Pedimento = IIf(String.Compare(GetStringValue(lineaArray, 21), "0", True) = 0, "", GetStringValue(lineaArray, 21))
                                                        .FhaPedimento = IIf(String.Compare(GetStringValue(lineaArray, 22), "0", True) = 0, "", GetStringValue(lineaArray, 22))
                                                        .AduanaPedimento = IIf(String.Compare(GetStringValue(lineaArray, 23), "0", True) = 0, "", GetStringValue(lineaArray, 23))
                                                        .Observaciones = GetStringValue(lineaArray, 24)
                                                        .Observaciones2 = GetStringValue(lineaArray, 25)
                                                        .Observaciones3 = GetStringValue(lineaArray, 26)
                                                        .Observaciones4 = GetStringValue(lineaArray, 27)
                                                        .Observaciones5 = GetStringValue(lineaArray, 28)
                                                        .Observaciones6 = GetStringValue(lineaArray, 29)
                                                        .Observaciones7 = GetStringValue(lineaArray, 30)
                                                        .Observaciones8 = GetStringValue(lineaArray, 31)
                                                        .Observaciones9 = GetStringValue(lineaArray, 32)
                                                        .Observaciones10 = GetStringValue(lineaArray, 33)
                                                        .ExtraNumerico1 = GetDecimalValue(lineaArray, 34)
                                                        .ExtraNumerico2 = GetDecimalValue(lineaArray, 35)
                                                        .ExtraNumerico3 = GetDecimalValue(lineaArray, 36)
                                                        .ExtraNumerico4 = GetDecimalValue(lineaArray, 37)
                                                        .ExtraNumerico5 = GetDecimalValue(lineaArray, 38)
                                                        .ExtraNumerico6 = GetDecimalValue(lineaArray, 39)
                                                        .ExtraNumerico7 = GetDecimalValue(lineaArray, 40)
                                                        .ExtraNumerico8 = GetDecimalValue(lineaArray, 41)
                                                        .ExtraNumerico9 = GetDecimalValue(lineaArray, 42)
                                                        .ExtraNumerico10 = GetDecimalValue(lineaArray, 43)
                                                        ' Both exclusion flags are True only for the exact
                                                        ' value 1. This differs from the older layout below,
                                                        ' where any non-zero value counts as True.
                                                        .ExcluirDelCFD = IIf(GetDecimalValue(lineaArray, 44) = 1, True, False)
                                                        .ExcluirDeImpresion = IIf(GetDecimalValue(lineaArray, 45) = 1, True, False)
                                                        ' The property-account field is optional and is read
                                                        ' only when the line has more than 46 elements.
                                                        If lineaArray.Length > 46 Then
                                                            .CuentaPredial = GetStringValue(lineaArray, 46)
                                                        End If
                                                    End With

                                                    ' Agregar detalle al encabezado
                                                    Operacion.Detalle.Add(DetalleOperacion)
                                                End If
                                            Loop
                                        Else
                                            ' Older layout: the version field is absent, so the
                                            ' receipt type sits at index 1 and the other fields
                                            ' follow two positions earlier than in the 3.3 layout.
                                            ' Fields from index 53 onward are read only when the
                                            ' header is long enough.
                                            With Operacion
                                                ' In this layout the emisor RFC is always taken from
                                                ' the company record, even in multi-company mode.
                                                .RfcEmisor = GetCompanyEmisorRfc()
                                                .TipoComprobante.Descripcion = GetStringValue(mItems, 1)
                                                .FolioNumber = GetDecimalValue(mItems, 2)
                                                .FolioSerie = GetStringValue(mItems, 3)
                                                .Sucursal.Id = Convert.ToInt32(GetDecimalValue(mItems, 4))
                                                .FormaPago = GetStringValue(mItems, 6)
                                                .CondicionesPago = GetStringValue(mItems, 7)
                                                .MetodoPago = GetStringValue(mItems, 8)
                                                .MotivoDescuento = GetStringValue(mItems, 9)
                                                .Moneda = GetStringValue(mItems, 10)
                                                .Paridad = GetDecimalValue(mItems, 11)
                                                .NumeroControl = GetStringValue(mItems, 12)
                                                .NumeroOrden = GetStringValue(mItems, 13)
                                                .NumeroRemision = GetStringValue(mItems, 14)
                                                .Receptor.ClaveCliente = GetStringValue(mItems, 15)
                                                .Receptor.Rfc = GetStringValue(mItems, 16)
                                                .Receptor.NombreComercial = GetStringValue(mItems, 17)
                                                .Receptor.RazonSocial = GetStringValue(mItems, 18)
                                                .Receptor.DomicilioFical.Calle = GetStringValue(mItems, 19)
                                                .Receptor.DomicilioFical.noExterior = GetStringValue(mItems, 20)
                                                .Receptor.DomicilioFical.noInterior = GetStringValue(mItems, 21)
                                                .Receptor.DomicilioFical.Referencia = GetStringValue(mItems, 22)
                                                .Receptor.DomicilioFical.Colonia = GetStringValue(mItems, 23)
                                                .Receptor.DomicilioFical.Localidad = GetStringValue(mItems, 24)
                                                .Receptor.DomicilioFical.Municipio = GetStringValue(mItems, 25)
                                                .Receptor.DomicilioFical.Estado = GetStringValue(mItems, 26)
                                                .Receptor.DomicilioFical.Pais = GetStringValue(mItems, 27)
                                                .Receptor.DomicilioFical.CodigoPostal = GetStringValue(mItems, 28)
                                                .Receptor.Email = GetStringValue(mItems, 29)
                                                .EntregarA.NombreComercial = GetStringValue(mItems, 30)
                                                .EntregarA.RazonSocial = GetStringValue(mItems, 31)
                                                .EntregarA.DomicilioFical.Calle = GetStringValue(mItems, 32)
                                                .EntregarA.DomicilioFical.Estado = GetStringValue(mItems, 33)
                                                .Subtotal = GetDecimalValue(mItems, 34)
                                                .DescuentoPorciento = GetDecimalValue(mItems, 35)
                                                .DescuentoImporte = GetDecimalValue(mItems, 36)
                                                .IvaRetenido = GetDecimalValue(mItems, 37)
                                                .IsrRetenido = GetDecimalValue(mItems, 38)
                                                .TasaIva = GetDecimalValue(mItems, 39)
                                                .TotalIva = GetDecimalValue(mItems, 40)
                                                ' ISH values start at zero here because they are
                                                ' read only when the header has more than 56 or 57
                                                ' elements, further down.
                                                .ISHPorciento = 0
                                                .ISHImporte = 0
                                                .TotalImporte = GetDecimalValue(mItems, 41)
                                                .Estatus = GetStringValue(mItems, 42)
                                                .Observaciones1 = GetStringValue(mItems, 43)
                                                .Observaciones2 = GetStringValue(mItems, 44)
                                                .Observaciones3 = GetStringValue(mItems, 45)
                                                .Observaciones4 = GetStringValue(mItems, 46)
                                                .Observaciones5 = GetStringValue(mItems, 47)
                                                .ExtraNumerico1 = GetDecimalValue(mItems, 48)
                                                .ExtraNumerico2 = GetDecimalValue(mItems, 49)
                                                .ExtraNumerico3 = GetDecimalValue(mItems, 50)
                                                .ExtraNumerico4 = GetDecimalValue(mItems, 51)
                                                .ExtraNumerico5 = GetDecimalValue(mItems, 52)
                                                ' Each optional header field is set only when the
                                                ' split header reaches its index. For example, a
                                                ' header of 56 elements sets IEPS values from 54 and
                                                ' 55, leaves ISHPorciento at the zero set above and
                                                ' reads nothing further.
                                                If mItems.Length > 53 Then .esEditable = IIf(GetDecimalValue(mItems, 53) = 1, True, False)
                                                If mItems.Length > 54 Then .IepsPorciento = GetDecimalValue(mItems, 54)
                                                If mItems.Length > 55 Then .IepsImporte = GetDecimalValue(mItems, 55)
                                                If mItems.Length > 56 Then .ISHPorciento = GetDecimalValue(mItems, 56)
                                                If mItems.Length > 57 Then .ISHImporte = GetDecimalValue(mItems, 57)
                                                .DalvatixFileNameTXT = FileInfo.Name
                                                If mItems.Length > 58 Then .NumCtaPago = GetStringValue(mItems, 58)
                                                If mItems.Length > 59 Then .SerieFolioFiscalOriginal = GetStringValue(mItems, 59)
                                                If mItems.Length > 60 Then .FolioFiscalOriginal = GetStringValue(mItems, 60)
                                                If mItems.Length > 61 Then .MontoFolioFiscalOriginal = GetDecimalValue(mItems, 61)
                                                If mItems.Length > 62 Then
                                                    ' Unlike the 3.3 layout, an empty date field here
                                                    ' leaves FechaFolioFiscalOriginal unset instead of
                                                    ' storing a default value.
                                                    If Not String.IsNullOrEmpty(GetStringValue(mItems, 62)) Then .FechaFolioFiscalOriginal = LORVAVEX.PROCNASA.BusinessLayer.CLS_DateTime.ParseExact(GetStringValue(mItems, 62))
                                                End If
                                                If mItems.Length > 63 Then .Observaciones6 = GetStringValue(mItems, 63)
                                                If mItems.Length > 64 Then .Observaciones7 = GetStringValue(mItems, 64)
                                                If mItems.Length > 65 Then .Observaciones8 = GetStringValue(mItems, 65)
                                                If mItems.Length > 66 Then .Observaciones9 = GetStringValue(mItems, 66)
                                                If mItems.Length > 67 Then .Observaciones10 = GetStringValue(mItems, 67)
                                                If mItems.Length > 68 Then .ExtraNumerico6 = GetDecimalValue(mItems, 68)
                                                If mItems.Length > 69 Then .ExtraNumerico7 = GetDecimalValue(mItems, 69)
                                                If mItems.Length > 70 Then .ExtraNumerico8 = GetDecimalValue(mItems, 70)
                                                If mItems.Length > 71 Then .ExtraNumerico9 = GetDecimalValue(mItems, 71)
                                                If mItems.Length > 72 Then .ExtraNumerico10 = GetDecimalValue(mItems, 72)
                                                ' PDFFile is read as a decimal and is present only
                                                ' in the longest form of this layout, with more than
                                                ' 73 elements.
                                                If mItems.Length > 73 Then .PDFFile = GetDecimalValue(mItems, 73)

                                                '16/09/2020
                                                'cuando es Hotel, las dos últimas columnas las toma
                                                'de ExtraNumerico1 y ExtraNumerico2
                                                If gSystemConfig.SucursalPrefix = "HOTEL" Then
                                                    .ISHPorciento = .ExtraNumerico1
                                                    .ISHImporte = .ExtraNumerico2
                                                End If
                                            End With

                                            ' Same line filter as the 3.3 detail loop: blank
                                            ' lines, and lines not starting with a pipe, are
                                            ' ignored.
                                            Do While Not fdetalle.EndOfStream

                                                Dim detalleF As String = fdetalle.ReadLine
                                                Dim ItemArray As String() = Split(detalleF, "|")

                                                If Not ItemArray Is Nothing AndAlso (detalleF.Trim <> String.Empty AndAlso detalleF.Substring(0, 1) = "|") Then
                                                    ' Crear objeto Detalle de operación
                                                    Dim DetalleOperacion As New CLS_OperacionDetalleInfo

                                                    ' Llenar objeto Detalle de operación
                                                    With DetalleOperacion
                                                        ' In this layout the product key and unit code are
                                                        ' not read. Quantity starts at index 2 and the
                                                        ' mandatory fields run through index 13.
                                                        .Cantidad = GetDecimalValue(ItemArray, 2)
                                                        .Unidades = IIf(IsNumeric(GetStringValue(ItemArray, 3)), "NO APLICA", GetStringValue(ItemArray, 3))
                                                        .Identificacion = GetStringValue(ItemArray, 4)
                                                        .Codigo = GetStringValue(ItemArray, 5)
                                                        .Descripcion = GetStringValue(ItemArray, 6)
                                                        .ValorUnitario = GetDecimalValue(ItemArray, 7)
                                                        .DescuentoPorciento = GetDecimalValue(ItemArray, 8)
                                                        .DescuentoImporte = GetDecimalValue(ItemArray, 9)
                                                        .IvaPorciento = GetDecimalValue(ItemArray, 10)
                                                        .IvaImporte = GetDecimalValue(ItemArray, 11)
                                                        .Importe = GetDecimalValue(ItemArray, 12)
                                                        .Observaciones = GetStringValue(ItemArray, 13)

                                                        ' Anexar campos opcionales
                                                        If ItemArray.Length > 14 Then .Pedimento = GetStringValue(ItemArray, 14)
                                                        ' Each optional column is read only when the line is
                                                        ' long enough. A short line leaves the remaining
                                                        ' properties at their defaults instead of failing.
                                                        If ItemArray.Length > 15 Then .FhaPedimento = GetStringValue(ItemArray, 15)
                                                        If ItemArray.Length > 16 Then .AduanaPedimento = GetStringValue(ItemArray, 16)
                                                        If ItemArray.Length > 17 Then .IepsPorcentaje = GetDecimalValue(ItemArray, 17)
                                                        If ItemArray.Length > 18 Then .IepsImporte = GetDecimalValue(ItemArray, 18)
                                                        If ItemArray.Length > 19 Then .Observaciones2 = GetStringValue(ItemArray, 19)
                                                        If ItemArray.Length > 20 Then .Observaciones3 = GetStringValue(ItemArray, 20)
                                                        If ItemArray.Length > 21 Then .Observaciones4 = GetStringValue(ItemArray, 21)
                                                        If ItemArray.Length > 22 Then .Observaciones5 = GetStringValue(ItemArray, 22)
                                                        If ItemArray.Length > 23 Then .ExtraNumerico1 = GetDecimalValue(ItemArray, 23)
                                                        If ItemArray.Length > 24 Then .ExtraNumerico2 = GetDecimalValue(ItemArray, 24)
                                                        If ItemArray.Length > 25 Then .ExtraNumerico3 = GetDecimalValue(ItemArray, 25)
                                                        If ItemArray.Length > 26 Then .ExtraNumerico4 = GetDecimalValue(ItemArray, 26)
                                                        If ItemArray.Length > 27 Then .ExtraNumerico5 = GetDecimalValue(ItemArray, 27)

                                                        ' Convert.ToBoolean on a decimal gives True for any
                                                        ' non-zero value. For example, 2 excludes the line
                                                        ' here, while the same 2 in a 3.3 file would not.
                                                        If ItemArray.Length > 28 Then .ExcluirDelCFD = Convert.ToBoolean(GetDecimalValue(ItemArray, 28))
                                                        If ItemArray.Length > 29 Then .ExcluirDeImpresion = Convert.ToBoolean(GetDecimalValue(ItemArray, 29))
                                                        If ItemArray.Length > 30 Then .Observaciones6 = GetStringValue(ItemArray, 30)
                                                        If ItemArray.Length > 31 Then .Observaciones7 = GetStringValue(ItemArray, 31)
                                                        If ItemArray.Length > 32 Then .Observaciones8 = GetStringValue(ItemArray, 32)
                                                        If ItemArray.Length > 33 Then .Observaciones9 = GetStringValue(ItemArray, 33)
                                                        If ItemArray.Length > 34 Then .Observaciones10 = GetStringValue(ItemArray, 34)
                                                        If ItemArray.Length > 35 Then .ExtraNumerico6 = GetDecimalValue(ItemArray, 35)
                                                        If ItemArray.Length > 36 Then .ExtraNumerico7 = GetDecimalValue(ItemArray, 36)
                                                        If ItemArray.Length > 37 Then .ExtraNumerico8 = GetDecimalValue(ItemArray, 37)
                                                        If ItemArray.Length > 38 Then .ExtraNumerico9 = GetDecimalValue(ItemArray, 38)
                                                        If ItemArray.Length > 39 Then .ExtraNumerico10 = GetDecimalValue(ItemArray, 39)

                                                    End With

                                                    ' Agregar detalle al encabezado
                                                    Operacion.Detalle.Add(DetalleOperacion)
                                                End If
                                            Loop
                                        End If

                                        'Descripcion : Se toman los datos que se van a enviar informacion nueva para la facturacion
                                        'Tarea       :           Tipo: N/A Creacion: 12/04/2018 16:33:46 Termino: 12/04/2018 16:33:46 Tiempo: 00:00:00
                                        'Razon       : Porque se agregan los datos para enviar a Facturar
                                        '--------------------------------------------------------------------------------------------------'
                                        '                        Historial de cambios (versiones subsecuentes)                           
                                        'Tarea       :           Tipo: N/A Creacion: 04/04/2018 12:46:05 Termino: 04/04/2018 12:46:05 Tiempo: 00:00:00
                                        'Razon       : Se cambio el nombre de Observaciones1 por Titconversiones2
                                        'Tarea       : 20435     Tipo: N/A Creacion: 07/03/2018 16:32:31 Termino: 07/03/2018 16:32:31 Tiempo: 00:00:00
                                        'Razon       : Tarea# 20435 Implementar CFDI 3.3
                                        'Tarea       : 20435     Tipo: N/A Creacion: 26/03/2018 14:34:22 Termino: 26/03/2018 14:34:22 Tiempo: 00:00:00
                                        'Razon       : Tarea# 20435 Implementar CFDI 3.3
                                        'Tarea       : 20435     Tipo: N/A Creacion: 03/04/2018 13:16:59 Termino: 03/04/2018 13:16:59 Tiempo: 00:00:00
                                        'Razon       : Tarea# 20435 Implementar CFDI 3.3
                                        '--------------------------------------------------------------------------------------------------

                                        If File.Exists(ComExt) = True Then

                                            ' The foreign-trade file is read whole with ReadToEnd,
                                            ' so this loop body runs at most once and the file is
                                            ' parsed as a single pipe-delimited record, not one
                                            ' record per line.
                                            Do While Not FComercioExterior.EndOfStream

                                                Dim DetalleExterior As String = FComercioExterior.ReadToEnd
                                                Dim DetalleExteriorArray As String() = Split(DetalleExterior, "|")

                                                ' The record is used only when it is not blank and
                                                ' begins with a pipe. Otherwise Operacion.CCE keeps
                                                ' whatever it held before.
                                                If Not DetalleExteriorArray Is Nothing AndAlso (DetalleExterior.Trim <> String.Empty AndAlso DetalleExterior.Substring(0, 1) = "|") Then

                                                    ' Positions 2 to 52 are indexed directly, without
                                                    ' length checks, so a record with fewer than 53
                                                    ' elements throws and the file goes to the error
                                                    ' path. Text fields are trimmed. Empty certificate
                                                    ' and subdivision fields become Nothing, and empty
                                                    ' exchange-rate or total fields become zero.
                                                    Dim listCCE As New List(Of CLS_ComercioExteriorInfo)

                                                    ' Crear objeto Detalle de operación
                                                    Dim DetalleCCE As New CLS_ComercioExteriorInfo With
                                                    {
                                                        .Version = DetalleExteriorArray(2).Trim,
                                                        .MotivoTraslado = DetalleExteriorArray(3).Trim,
                                                        .TipoOperacion = DetalleExteriorArray(4).Trim,
                                                        .ClaveDePedimento = DetalleExteriorArray(5).Trim,
                                                        .CertificadoOrigen = If(String.IsNullOrEmpty(DetalleExteriorArray(6).Trim), New Integer?, Convert.ToInt32(DetalleExteriorArray(6).Trim)),
                                                        .NumCertificadoOrigen = DetalleExteriorArray(7).Trim,
                                                        .NumeroExportadorConfiable = DetalleExteriorArray(8).Trim,
                                                        .Incoterm = DetalleExteriorArray(9).Trim,
                                                        .Subdivision = If(String.IsNullOrEmpty(DetalleExteriorArray(10).Trim), New Integer?, Convert.ToInt32(DetalleExteriorArray(10).Trim)),
                                                        .Observaciones = DetalleExteriorArray(11).Trim,
                                                        .TipoCambioUSD = If(Not String.IsNullOrEmpty(DetalleExteriorArray(12).Trim), Convert.ToDecimal(DetalleExteriorArray(12).Trim), 0D),
                                                        .TotalUSD = If(Not String.IsNullOrEmpty(DetalleExteriorArray(13).Trim), Convert.ToDecimal(DetalleExteriorArray(13).Trim), 0D),
                                                        .Emisor = New CLS_Emisor With
                                                        {
                                                            .Curp = DetalleExteriorArray(14).Trim,
                                                            .Domicilio = New CLS_Domicilio With
                                                            {
                                                                .Calle = DetalleExteriorArray(15).Trim,
                                                                .NumeroExterior = DetalleExteriorArray(16).Trim,
                                                                .NumeroInterior = DetalleExteriorArray(17).Trim,
                                                                .Colonia = DetalleExteriorArray(18).Trim,
                                                                .Localidad = DetalleExteriorArray(19).Trim,
                                                                .Referencia = DetalleExteriorArray(20).Trim,
                                                                .Municipio = DetalleExteriorArray(21).Trim,
                                                                .Estado = DetalleExteriorArray(22).Trim,
                                                                .Pais = DetalleExteriorArray(23).Trim,
                                                                .CodigoPostal = DetalleExteriorArray(24).Trim
                                                            }
                                                        },
                                                        .Propietario = New CLS_Propietario With
                                                        {
                                                            .NumRegIdTrib = DetalleExteriorArray(25).Trim,
                                                            .ResidenciaFiscal = DetalleExteriorArray(26).Trim
                                                        },
                                                        .Receptor = New CLS_Receptor With
                                                        {
                                                            .Curp = DetalleExteriorArray(27).Trim,
                                                            .NumRegIdTrib = DetalleExteriorArray(28).Trim,
                                                            .Domicilio = New CLS_Domicilio With
                                                            {
                                                                .Calle = DetalleExteriorArray(29).Trim,
                                                                .NumeroExterior = DetalleExteriorArray(30).Trim,
                                                                .NumeroInterior = DetalleExteriorArray(31).Trim,
                                                                .Colonia = DetalleExteriorArray(32).Trim,
                                                                .Localidad = DetalleExteriorArray(33).Trim,
                                                                .Referencia = DetalleExteriorArray(34).Trim,
                                                                .Municipio = DetalleExteriorArray(35).Trim,
                                                                .Estado = DetalleExteriorArray(36).Trim,
                                                                .Pais = DetalleExteriorArray(37).Trim,
                                                                .CodigoPostal = DetalleExteriorArray(38).Trim
                                                            }
                                                        },
                                                        .Destinatario = New CLS_Destinatario With
                                                        {
                                                            .NumRegIdTrib = DetalleExteriorArray(39).Trim,
                                                            .Rfc = DetalleExteriorArray(40).Trim,
                                                            .Curp = DetalleExteriorArray(41).Trim,
                                                            .Nombre = DetalleExteriorArray(42).Trim,
                                                            .Domicilio = New CLS_Domicilio With
                                                            {
                                                                .Calle = DetalleExteriorArray(43).Trim,
                                                                .NumeroExterior = DetalleExteriorArray(44).Trim,
                                                                .NumeroInterior = DetalleExteriorArray(45).Trim,
                                                                .Colonia = DetalleExteriorArray(46).Trim,
                                                                .Localidad = DetalleExteriorArray(47).Trim,
                                                                .Referencia = DetalleExteriorArray(48).Trim,
                                                                .Municipio = DetalleExteriorArray(49).Trim,
                                                                .Estado = DetalleExteriorArray(50).Trim,
                                                                .Pais = DetalleExteriorArray(51).Trim,
                                                                .CodigoPostal = DetalleExteriorArray(52).Trim
                                                            }
                                                        },
                                                        .Mercancias = New List(Of CLS_Mercancia)
                                                    }

                                                    ' Goods start at index 55, so positions 53 and 54
                                                    ' are not read. Each good occupies a block of twelve
                                                    ' positions and the first ten are read: six for the
                                                    ' Mercancia and four for its single
                                                    ' DescripcionEspecifica.
                                                    Dim contAux As Integer = 55
                                                    ' The condition only requires the block's first
                                                    ' position to exist, while the block reads up to
                                                    ' contAux + 9. For example, 67 elements give one
                                                    ' block at 55 to 64; contAux then becomes 67 and 67
                                                    ' >= 68 is false. With 79 elements there are blocks
                                                    ' at 55 and 67.
                                                    While DetalleExteriorArray.Count >= contAux + 1
                                                        Dim Mercancia As New CLS_Mercancia With
                                                        {
                                                            .NoIdentificacion = DetalleExteriorArray(contAux).Trim,
                                                            .FraccionArancelaria = DetalleExteriorArray(contAux + 1).Trim,
                                                            .CantidadAduana = IIf(Not String.IsNullOrEmpty(DetalleExteriorArray(contAux + 2).Trim), DetalleExteriorArray(contAux + 2).Trim, 0),
                                                            .UnidadAduana = DetalleExteriorArray(contAux + 3).Trim,
                                                            .ValorUnitarioAduana = IIf(Not String.IsNullOrEmpty(DetalleExteriorArray(contAux + 4).Trim), DetalleExteriorArray(contAux + 4).Trim, 0),
                                                            .ValorDolares = IIf(Not String.IsNullOrEmpty(DetalleExteriorArray(contAux + 5).Trim), DetalleExteriorArray(contAux + 5).Trim, 0),
                                                            .DescripcionesEspecificas = New List(Of CLS_DescripcionEspecifica)
                                                        }

                                                        ' Each good gets exactly one specific description,
                                                        ' built from the block's positions six to nine.
                                                        Dim DescripcionEspecifica As New CLS_DescripcionEspecifica With
                                                        {
                                                            .Marca = DetalleExteriorArray(contAux + 6).Trim,
                                                            .Modelo = DetalleExteriorArray(contAux + 7).Trim,
                                                            .SubModelo = DetalleExteriorArray(contAux + 8).Trim,
                                                            .NumeroSerie = DetalleExteriorArray(contAux + 9).Trim
                                                        }

                                                        Mercancia.DescripcionesEspecificas.Add(DescripcionEspecifica)
                                                        DetalleCCE.Mercancias.Add(Mercancia)
                                                        ' The step of 12 skips the two unread positions at
                                                        ' the end of each block, so the next good starts 12
                                                        ' positions later.
                                                        contAux += 12
                                                    End While

                                                    ' Agregar detalle al encabezado
                                                    listCCE.Add(DetalleCCE)
                                                    ' CCE is replaced with a new one-element list, so a
                                                    ' file yields at most one foreign-trade complement.
                                                    Operacion.CCE = listCCE
                                                End If
                                            Loop
                                        End If

                                        ' All readers are closed before the files are moved. An
                                        ' open reader keeps a handle on its file, and File.Move
                                        ' would then fail for that file.
                                        fencabezado.Close()
                                        fdetalle.Close()
                                        If Not FComercioExterior Is Nothing Then FComercioExterior.Close()
                                        fencabezado.Dispose()
                                        fdetalle.Dispose()
                                        If Not FComercioExterior Is Nothing Then FComercioExterior.Dispose()

                                        ' Definir el destino del archivo de encabezado
                                        Dim ArchiveBaseFolder As String = $"{Funciones.mod_path_(gSystemConfig.InputDirectory)}{Format(Now, "_yyyyMM")}"
                                        ' The archive folder is the monthly base folder plus the
                                        ' series text: field 5 in the 3.3 layout and field 3 in
                                        ' the older one. For example, series " A " is trimmed and
                                        ' gives a subfolder named A inside the monthly folder.
                                        Dim ArchiveFolder As String = IIf(mItems(1) = "3.3", $"{ArchiveBaseFolder}\{mItems(5).Trim}", $"{ArchiveBaseFolder}\{mItems(3).Trim}")
                                        ' The series comes from the file itself. Text such as
                                        ' "..\x" would resolve outside the monthly folder, so the
                                        ' series is checked with IsInsideFolder before any folder
                                        ' is created or any file is moved.
                                        If Not IsInsideFolder(ArchiveBaseFolder, ArchiveFolder) Then Throw New Exception("La serie del documento no es un nombre de carpeta válido.")
                                        ' The archive folder is recorded in the shared FolderName
                                        ' so that the catch block can pass it on if a later step
                                        ' fails.
                                        FolderName = ArchiveFolder

                                        ' 1. Si no existe el directorio, crearlo
                                        If Not Directory.Exists(FolderName) Then Directory.CreateDirectory(FolderName)

                                        ' 2. Definir los nombres de los archivos
                                        newPathDocumentoFiscal = Path.Combine(FolderName, FileInfo.Name)
                                        ' Archived companion names use upper-case extensions. For
                                        ' example, F1.dig is archived as F1.dig, F1.CPO and F1.COM
                                        ' in the series folder.
                                        newPathTXTFiscal = Path.Combine(FolderName, Replace(FileInfo.Name, FileInfo.Extension, ".CPO"))
                                        Dim newPathComexterior As String = Path.Combine(FolderName, Replace(FileInfo.Name, FileInfo.Extension, ".COM"))

                                        ' 3. Verificar existencias de archivos y borrarlos si existieran
                                        If File.Exists(newPathDocumentoFiscal) Then File.Delete(newPathDocumentoFiscal)
                                        ' File.Move fails when the target already exists, so files
                                        ' left by an earlier import of the same name are deleted
                                        ' first. A re-imported file therefore replaces the older
                                        ' archived copy.
                                        If File.Exists(newPathTXTFiscal) Then File.Delete(newPathTXTFiscal)
                                        If File.Exists(newPathComexterior) Then File.Delete(newPathComexterior)

                                        ' 4. Mover los archivos a su destino final
                                        File.Move(EmpresaMainFullFileName, newPathDocumentoFiscal)
                                        ' The header and detail files are moved, and then the
                                        ' foreign-trade file when present. Insert runs only after
                                        ' the moves, so when it fails the files are already in the
                                        ' archive folder that the catch receives.
                                        File.Move(EmpresaDetailFullFileName, newPathTXTFiscal)
                                        If File.Exists(ComExt) = True Then File.Move(ComExt, newPathComexterior)

                                        ' Insertar el documento a facturar
                                        Insert(Operacion)
                                    End If
                                End If
                            Else
                                ' Error no encontré la tabla de detalle
                                Throw New Exception("No encontré la tabla de detalle.")
                            End If
                        End If
                    Catch ex As Exception
                        'Cerrar el archvo si estubiera abierto
                        If Not fencabezado Is Nothing Then
                            ' Any reader that is still open is closed here, so that the
                            ' error-folder move can take the file.
                            fencabezado.Close()
                            fencabezado.Dispose()
                        End If
                        If Not fdetalle Is Nothing Then
                            fdetalle.Close()
                            fdetalle.Dispose()
                        End If
                        If Not FComercioExterior Is Nothing Then
                            FComercioExterior.Close()
                            FComercioExterior.Dispose()
                        End If

                        ' Registrar el error y mover el archivo hacia la carpeta de errores
                        Dim LogMessage As String = "ErrorImportacion:" & FileInfo.Name & ":" & ex.Message
                        ' The exception is rewrapped with the log text. The new object is only
                        ' assigned to the local variable and is not rethrown, so the loop goes on
                        ' with the next file.
                        ex = New CoreException(ex.Message, LogMessage)
                        ' The error move gets only the file name and the current FolderName, which
                        ' is empty or holds an earlier file's folder when the failure came before
                        ' this file's archive folder was set.
                        CoreException.CoreException_MoverArchivosImportacion_AError(FileInfo.Name, FolderName)
                        ' An error notice names only the failing file; the detailed message goes
                        ' to SetNewMensaje below.
                        CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & FileInfo.Name, "")
                        '--------------------------------------------------------------------------------------------------
                        SetNewMensaje(LogMessage)
                    End Try
                Next
            Else
                ' Payment files are read only in a pass that found no .dig files. A directory
                ' holding both kinds is emptied of headers first, and the .pag files wait for a
                ' later pass.
                Dim FileComplementos As String() = Directory.GetFiles(gSystemConfig.InputDirectory, "*.pag")
                ' The payment DAO is created once per pass and used only to check whether each H
                ' line's control number may be used.
                Dim _TabPagosDAO As New CLS_RecepcionPagosDAO

                ' Verificar que haya elementos para procesar
                If Not FileComplementos Is Nothing AndAlso FileComplementos.Length > 0 Then
                    For Each FullFileName As String In FileComplementos
                        ' PaymentNumber counts the H lines read so far in this file. It doubles as
                        ' the index of the latest payment plus one, which tells where pending D
                        ' lines belong.
                        Dim PaymentNumber As Integer = 0
                        ' Crear objeto tipo FileInfo a partir de cada archivo
                        Dim FileInfo As New FileInfo(FullFileName)
                        Dim fpagos As System.IO.StreamReader = Nothing
                        Dim FirstFile As String = ""
                        Dim ClsComplemento As CLS_InterphasePago
                        Dim clsDoctoRel As CLS_InterphaseDoctoRelacionado
                        ' Both lists are new for each file. listClsDoctoRel gathers D lines until
                        ' the next H line or the end of the file hands them to the latest payment.
                        Dim listClsComplemento As New List(Of CLS_InterphasePago)
                        Dim listClsDoctoRel As New List(Of CLS_InterphaseDoctoRelacionado)

                        'Verificarque el archivo sea un archivo de Complemento de Pagos
                        Try
                            ' Verificar la extensión (debe ser .PAG)
                            If String.Compare(FileInfo.Extension, ".pag", True) = 0 Then
                                Dim PagoFullFileName As String = FileInfo.FullName
                                ' Verificar que exista el archivo
                                If File.Exists(PagoFullFileName) Then

                                    'Se abre el archvo
                                    fpagos = New System.IO.StreamReader(PagoFullFileName, GetEncodingType(gSystemConfig.Encoding))
                                    FirstFile = PagoFullFileName

                                    '----*Para leer la linea de encabezado
                                    Do Until fpagos.EndOfStream
                                        ' Payment lines carry their record type at index 0, with
                                        ' no leading pipe, so "H" or "D" is compared directly.
                                        ' Blank lines are skipped, and lines of any other type are
                                        ' read but ignored.
                                        Dim line As String = fpagos.ReadLine
                                        Dim stringArray As String() = Split(line, "|")

                                        ' Verificar que exista
                                        If Not stringArray Is Nothing AndAlso line.Trim <> String.Empty Then
                                            ClsComplemento = New CLS_InterphasePago

                                            With ClsComplemento
                                                ' A new H line first closes the previous payment by
                                                ' attaching the D lines gathered since the previous
                                                ' H.
                                                If stringArray(0) = "H" Then
                                                    ' Documents attach by position, not by control
                                                    ' number. For example, the sequence H, D, D, H, D
                                                    ' gives the first payment two documents and the
                                                    ' second payment one, which is attached at end of
                                                    ' file.
                                                    If PaymentNumber >= 1 AndAlso listClsDoctoRel.Count >= 1 Then
                                                        listClsComplemento(PaymentNumber - 1).Documentos = listClsDoctoRel
                                                        listClsDoctoRel = New List(Of CLS_InterphaseDoctoRelacionado)
                                                    Else
                                                        ' A previous payment with no D lines makes the whole
                                                        ' file invalid. The last payment in a file is not
                                                        ' checked this way, so it may end with no documents.
                                                        If PaymentNumber >= 1 And listClsDoctoRel.Count = 0 Then Throw New Exception("Error de formato.")
                                                    End If

                                                    .Version = GetStringValue(stringArray, 1)
                                                    If Not GetStringValue(stringArray, 2) = "" Then
                                                        ' When VerificaPago accepts the control number it is
                                                        ' used as sent. Otherwise the line is accepted only
                                                        ' when its status field 24 is "C"; any other status
                                                        ' raises an already-in-use error for the file.
                                                        If _TabPagosDAO.VerificaPago(GetStringValue(stringArray, 2), ConnectionString) Then
                                                            .NoDeControl = GetStringValue(stringArray, 2)
                                                        Else
                                                            If Not GetStringValue(stringArray, 24) = "C" Then Throw New Exception("El NoDeControl: " & GetStringValue(stringArray, 2) & " ya está en uso.") Else .NoDeControl = GetStringValue(stringArray, 2)
                                                        End If
                                                    Else
                                                        Throw New Exception("El campo (NoDeControl) es obligatorio")
                                                    End If
                                                    ' The emisor RFC on the next line comes from field 4
                                                    ' only in multi-company mode, and otherwise from the
                                                    ' company record, matching the .dig header logic.
                                                    .CuentaPago = GetStringValue(stringArray, 3)
                                                    '10/07/2020
                                                    .EmisorRFC = IIf(mConfigInfo.InterfaseType = CLS_ConfiguracionInfo.eInterfaseType.MultiEmpresa, GetStringValue(stringArray, 4), GetCompanyEmisorRfc())
                                                    .RFC = GetStringValue(stringArray, 5)
                                                    .RazonSocial = GetStringValue(stringArray, 6)
                                                    .ReceptorEmail = GetStringValue(stringArray, 7)
                                                    .FechaPago = GetStringValue(stringArray, 8)
                                                    .FormaDePagoP = GetStringValue(stringArray, 9)
                                                    .MonedaP = GetStringValue(stringArray, 10)
                                                    .TipoCambioP = GetDecimalValue(stringArray, 11)
                                                    ' The branch id is converted with the same
                                                    ' round-to-even rule as the invoice branch id, so
                                                    ' 3.5 becomes 4 and 2.5 becomes 2.
                                                    .IdSucursal = Convert.ToInt32(GetDecimalValue(stringArray, 12))
                                                    .NumOperacion = GetStringValue(stringArray, 13)
                                                    .RfcEmisorCtaOrd = GetStringValue(stringArray, 14)
                                                    '27/10/2020
                                                    .NomBancoOrdExt = GetStringValue(stringArray, 15)
                                                    .CtaOrdenante = GetStringValue(stringArray, 16)
                                                    .RfcEmisorCtaBen = GetStringValue(stringArray, 17)
                                                    .CtaBeneficiario = GetStringValue(stringArray, 18)
                                                    .TipoCadPago = GetStringValue(stringArray, 19)
                                                    .CertPago = GetStringValue(stringArray, 20)
                                                    .CadPago = GetStringValue(stringArray, 21)
                                                    .SelloPago = GetStringValue(stringArray, 22)
                                                    .Monto = GetDecimalValue(stringArray, 23)
                                                    .DalvatixFileNameTXT = FileInfo.Name
                                                    ' The status field read here is the same field 24
                                                    ' that, when it is "C", lets a control number
                                                    ' rejected by VerificaPago be accepted.
                                                    .Estatus = GetStringValue(stringArray, 24)
                                                    .Observaciones = GetStringValue(stringArray, 25)
                                                    .Observaciones2 = GetStringValue(stringArray, 26)
                                                    .Observaciones3 = GetStringValue(stringArray, 27)
                                                    .Observaciones4 = GetStringValue(stringArray, 28)
                                                    .Observaciones5 = GetStringValue(stringArray, 29)
                                                    .Observaciones6 = GetStringValue(stringArray, 30)
                                                    .Observaciones7 = GetStringValue(stringArray, 31)
                                                    .Observaciones8 = GetStringValue(stringArray, 32)
                                                    .Observaciones9 = GetStringValue(stringArray, 33)
                                                    .Observaciones10 = GetStringValue(stringArray, 34)
                                                    .Extranumerico = GetDecimalValue(stringArray, 35)
                                                    .Extranumerico2 = GetDecimalValue(stringArray, 36)
                                                    .Extranumerico3 = GetDecimalValue(stringArray, 37)
                                                    .Extranumerico4 = GetDecimalValue(stringArray, 38)
                                                    .Extranumerico5 = GetDecimalValue(stringArray, 39)
                                                    .Extranumerico6 = GetDecimalValue(stringArray, 40)
                                                    .Extranumerico7 = GetDecimalValue(stringArray, 41)
                                                    .Extranumerico8 = GetDecimalValue(stringArray, 42)
                                                    .Extranumerico9 = GetDecimalValue(stringArray, 43)
                                                    .Extranumerico10 = GetDecimalValue(stringArray, 44)

                                                    ' The trailing fields are chosen by the exact
                                                    ' element count. 47 or 48 elements put ERPProcesado
                                                    ' at 47. 49 elements add IDCliente at 47 and move
                                                    ' ERPProcesado to 48. 50 elements add the editable
                                                    ' flag at 48 and ERPProcesado at 49. More than 50
                                                    ' matches no case, so these fields keep their
                                                    ' defaults.
                                                    If stringArray.Count > 46 Then
                                                        If stringArray.Count > 46 And stringArray.Count <= 48 Then
                                                            .TipoRelacionCFDIRelacionado = GetStringValue(stringArray, 45)
                                                            .UUIDCFDIRelacionado = GetStringValue(stringArray, 46)
                                                            .ERPProcesado = GetDecimalValue(stringArray, 47)
                                                            .IDCliente = 0
                                                            .esEditable = False
                                                        End If
                                                        If stringArray.Count = 49 Then
                                                            .TipoRelacionCFDIRelacionado = GetStringValue(stringArray, 45)
                                                            .UUIDCFDIRelacionado = GetStringValue(stringArray, 46)
                                                            .IDCliente = Convert.ToInt32(GetDecimalValue(stringArray, 47))
                                                            .ERPProcesado = GetDecimalValue(stringArray, 48)
                                                            .esEditable = False
                                                        End If
                                                        If stringArray.Count = 50 Then
                                                            .TipoRelacionCFDIRelacionado = GetStringValue(stringArray, 45)
                                                            .UUIDCFDIRelacionado = GetStringValue(stringArray, 46)
                                                            .IDCliente = Convert.ToInt32(GetDecimalValue(stringArray, 47))
                                                            .esEditable = If(GetDecimalValue(stringArray, 48) = 1, True, False)
                                                            .ERPProcesado = GetDecimalValue(stringArray, 49)
                                                        End If
                                                    Else
                                                        ' With 46 elements or fewer, ERPProcesado is read
                                                        ' from index 45; the customer id is fixed to zero
                                                        ' and the payment is not editable.
                                                        .ERPProcesado = GetDecimalValue(stringArray, 45)
                                                        .IDCliente = 0
                                                        .esEditable = False
                                                    End If

                                                    ' The payment is added after all its fields are set.
                                                    ' PaymentNumber then equals the list count, so
                                                    ' PaymentNumber - 1 indexes this payment when its
                                                    ' documents arrive.
                                                    listClsComplemento.Add(ClsComplemento)
                                                    PaymentNumber += 1
                                                Else
                                                    clsDoctoRel = New CLS_InterphaseDoctoRelacionado

                                                    ' A D line that comes before any H line is still
                                                    ' gathered. It ends up attached to the first payment
                                                    ' when the next H line or the end of the file is
                                                    ' reached.
                                                    If stringArray(0) = "D" Then
                                                        With clsDoctoRel
                                                            .IdDocumento = GetStringValue(stringArray, 1)
                                                            ' The document's control number is stored but not
                                                            ' compared with its payment's, so a D line belongs
                                                            ' to whichever H line precedes it.
                                                            .NoDeControl = GetStringValue(stringArray, 2)
                                                            '27/10/2020
                                                            .Serie = GetStringValue(stringArray, 3)
                                                            .Folio = GetStringValue(stringArray, 4)
                                                            .MonedaDR = GetStringValue(stringArray, 5)
                                                            .MetodoDePagoDR = GetStringValue(stringArray, 6)
                                                            .TipoCambioDR = GetDecimalValue(stringArray, 7)
                                                            .NumParcialidad = GetDecimalValue(stringArray, 8)
                                                            .ImpSaldoAnt = GetDecimalValue(stringArray, 9)
                                                            .ImpPagado = GetDecimalValue(stringArray, 10)
                                                            .ImpSaldoInsoluto = GetDecimalValue(stringArray, 11)


                                                            .Observaciones = GetStringValue(stringArray, 12)
                                                            .Observaciones2 = GetStringValue(stringArray, 13)
                                                            .Observaciones3 = GetStringValue(stringArray, 14)
                                                            .Observaciones4 = GetStringValue(stringArray, 15)
                                                            .Observaciones5 = GetStringValue(stringArray, 16)
                                                            .Observaciones6 = GetStringValue(stringArray, 17)
                                                            .Observaciones7 = GetStringValue(stringArray, 18)
                                                            .Observaciones8 = GetStringValue(stringArray, 19)
                                                            .Observaciones9 = GetStringValue(stringArray, 20)
                                                            .Observaciones10 = GetStringValue(stringArray, 21)
                                                            .Extranumerico = GetDecimalValue(stringArray, 22)
                                                            .Extranumerico2 = GetDecimalValue(stringArray, 23)
                                                            .Extranumerico3 = GetDecimalValue(stringArray, 24)
                                                            .Extranumerico4 = GetDecimalValue(stringArray, 25)
                                                            .Extranumerico5 = GetDecimalValue(stringArray, 26)
                                                            .Extranumerico6 = GetDecimalValue(stringArray, 27)
                                                            .Extranumerico7 = GetDecimalValue(stringArray, 28)
                                                            .Extranumerico8 = GetDecimalValue(stringArray, 29)
                                                            .Extranumerico9 = GetDecimalValue(stringArray, 30)
                                                            .Extranumerico10 = GetDecimalValue(stringArray, 31)

                                                            ' The document joins the pending list; it is
                                                            ' attached to a payment only at the next H line or
                                                            ' at end of file.
                                                            listClsDoctoRel.Add(clsDoctoRel)
                                                        End With
                                                    End If
                                                End If
                                            End With
                                        End If

                                        ' End of file is checked after every line so that the D
                                        ' lines pending for the last payment are attached before
                                        ' the loop exits.
                                        If fpagos.EndOfStream Then
                                            If PaymentNumber >= 1 AndAlso listClsDoctoRel.Count >= 1 Then
                                                listClsComplemento(PaymentNumber - 1).Documentos = listClsDoctoRel
                                                listClsDoctoRel = New List(Of CLS_InterphaseDoctoRelacionado)
                                            End If
                                        End If
                                    Loop

                                    ' The reader is closed before the move below, because an open
                                    ' handle would make File.Move fail.
                                    fpagos.Close()
                                    fpagos.Dispose()

                                    ' All payment files of a month share one PAG subfolder under
                                    ' the monthly base folder. Unlike invoice series, no file
                                    ' field goes into this path.
                                    FolderName = $"{Funciones.mod_path_(gSystemConfig.InputDirectory)}{Format(Now, "_yyyyMM")}\{"PAG"}"

                                    ' 1. Si no existe el directorio, crearlo
                                    If Not Directory.Exists(FolderName) Then Directory.CreateDirectory(FolderName)

                                    ' 2. Definir los nombres de los archivos
                                    Dim newPathPago As String = Path.Combine(FolderName, FileInfo.Name)

                                    ' 3. Verificar existencias de archivos y borrarlos si existieran

                                    If File.Exists(newPathPago) = True Then
                                        ' A payment file with the same name already archived is
                                        ' deleted so the move can succeed; the newer file replaces
                                        ' it.
                                        File.Delete(newPathPago)
                                    End If

                                    ' 4. Mover los archivos a su destino final
                                    File.Move(PagoFullFileName, newPathPago)

                                    ' Payments are inserted only after the file has been moved,
                                    ' and the whole parsed list is inserted in one call.
                                    InsertPago(listClsComplemento)
                                End If
                            End If
                        Catch ex As Exception
                            'Cerrar el archvo si estubiera abierto
                            If Not fpagos Is Nothing Then
                                fpagos.Close()
                                fpagos.Dispose()
                            End If

                            ' Registrar el error y mover el archivo hacia la carpeta de errores
                            Dim LogMessage As String = "ErrorImportacion:" & FileInfo.Name & ":" & ex.Message
                            ex = New CoreException(ex.Message, LogMessage)
                            ' Payment errors use a separate move routine but the same shared
                            ' FolderName, which is still empty or from an earlier file when the
                            ' failure came before the PAG folder was set.
                            CoreException.CoreException_MoverArchivosImportacion_AErrorPago(FileInfo.Name, FolderName)
                            CoreException.CoreException_EnviarCorreoError("ErrorImportacion:" & FileInfo.Name, "")
                            '--------------------------------------------------------------------------------------------------
                            SetNewMensaje(LogMessage)
                        End Try
                    Next
                End If
            End If
        Catch ex As Exception
            ' Only errors outside the per-file handlers reach this point. The message gets a
            ' method prefix, is written to the console and is rethrown as a plain Exception, which
            ' keeps only that text.
            Dim CustomException As String = String.Format("CLS_FilesGenericDAO.ImportDocuments: {0}", ex.Message)
            Console.WriteLine(CustomException)

            Throw New Exception(CustomException)
        End Try
    End Sub
    ''' <summary>
    ''' Tells whether TargetFolder resolves to BaseFolder itself or to a folder below it. Both paths
    ''' are made absolute and lose their trailing separators before being compared without regard to
    ''' case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal BaseFolder As String, ByVal TargetFolder As String) As Boolean
        Dim mBase As String = Path.GetFullPath(BaseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim mTarget As String = Path.GetFullPath(TargetFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)

        ' Appending the separator keeps sibling folders from matching. Base C:\in_X accepts
        ' C:\in_X\A but rejects C:\in_XA, and a target of C:\in_X\..\B resolves to C:\B and is
        ' rejected.
        Return String.Equals(mTarget, mBase, StringComparison.OrdinalIgnoreCase) OrElse
            mTarget.StartsWith(mBase & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Reads everything left in the given reader and splits it on pipes, so the reader ends at end
    ''' of stream. A Nothing reader gives Nothing.
    ''' </summary>
    Private Function SplitDataIntoStrings(mFile As StreamReader) As String()
        Dim mStreamText As String

        If mFile Is Nothing Then Return Nothing

        mStreamText = mFile.ReadToEnd

        If mStreamText Is Nothing Then Return Nothing

        Return mStreamText.Split("|")
    End Function

    ''' <summary>
    ''' Removes only the exact Environment.NewLine sequence. On Windows that is CR followed by LF,
    ''' so a lone LF or CR stays in the text.
    ''' </summary>
    Private Function DelSaltodelinea(ByVal Cadena As String) As String

        '----------------------------------------------------------------------'
        '                        Historial de cambios (versiones subsecuentes) 
        'Tarea       :           Tipo: N/A Creacion: 09/08/2017 08:40:47 Termino: 09/08/2017 08:40:47 Tiempo: 00:00:00
        'Razon       : Porque se elimino el salto de linea        
        '--------------------------------------------------------------------------------------------------'

        Return Cadena.Replace(Environment.NewLine, "")


    End Function

    ''' <summary>
    ''' Maps the numeric encoding setting to an encoding: 0 gives the system default, 1 ASCII, 2
    ''' UTF-7 and 3 UTF-8. Any other number falls back to the system default.
    ''' </summary>
    Private Function GetEncodingType(ByVal Encoding As Integer) As System.Text.Encoding
        Select Case Encoding
            Case 0
                Return System.Text.Encoding.Default
            Case 1
                Return System.Text.Encoding.ASCII
            Case 2
                Return System.Text.Encoding.UTF7
            Case 3
                Return System.Text.Encoding.UTF8
            Case Else
                Return System.Text.Encoding.Default
        End Select
    End Function

    ''' <summary>
    ''' Writes a one-line .RES result file in the parent folder of the configured output directory.
    ''' The line holds the given code, description, company, series, folio, UUID and stamp date. Any
    ''' exception is swallowed, so the caller cannot tell whether the file was written.
    ''' </summary>
    Public Sub CreateFileCodTerra(ByVal FileName As String, ByVal UUID As String,
                                  ByVal Serie As String, ByVal Folio As String,
                                  ByVal Codigo As String, ByVal Descripcion As String, ByVal FechaTimbrado As String)
        Try
            Dim FileConfig As String()
            ' The company is the second underscore-separated part of the file name. For example,
            ' "X_ABC_1.dig" gives "ABC"; a name with no underscore makes index 1 fail and the
            ' write is skipped.
            FileConfig = FileName.Split("_")
            Dim _Compania As String = FileConfig(1)

            Dim PadreRuta As String
            PadreRuta = Directory.GetParent(gSystemConfig.OutputDirectory).FullName

            ' The last four characters of the file name are dropped and .RES is added. For
            ' example, "X_ABC_1.dig" becomes "X_ABC_1.RES"; names with longer extensions lose only
            ' four characters.
            Dim RESfile As String = $"{PadreRuta}\\{Mid(FileName, 1, FileName.Length - 4)}.RES"
            Dim CreateFile As FileStream = Nothing
            ' File.Create overwrites an existing result file of the same name instead of appending
            ' to it.
            CreateFile = File.Create(RESfile)

            Dim info As Byte()
            ' GetBytes returns only the encoded text without a preamble, so the file carries no
            ' byte-order mark despite the constructor flag. Values are written unescaped, so a
            ' pipe inside one of them shifts the following fields.
            info = New UTF8Encoding(True).GetBytes($"|{Codigo}|{Descripcion}|{_Compania}|{Serie}|{Folio}|{UUID}|{FechaTimbrado}|")

            ' Add text to the file
            CreateFile.Write(info, 0, info.Length)
            CreateFile.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checks required positions of a 3.3 header array; the indices match the positions
    ''' ImportDocuments maps, such as 5 for the series and 14 for the control number. Index 53 is
    ''' read directly, so an array of fewer than 54 elements throws to the caller.
    ''' </summary>
    Public Function VerificarCamposObligatorios(HeaderString() As String) As List(Of String)
        Dim erroresCampos As New List(Of String)
        Dim MensajeError As String = ""

        'Validar que los campos obligatorios no vengan vacios
        If String.IsNullOrEmpty(HeaderString(1)) Then MensajeError += "Version,"
        If String.IsNullOrEmpty(HeaderString(2)) Then MensajeError += "RFC Emisor,"
        If String.IsNullOrEmpty(HeaderString(3)) Then MensajeError += "TipoComprobante,"
        If String.IsNullOrEmpty(HeaderString(5)) Then MensajeError += "Serie,"
        If String.IsNullOrEmpty(HeaderString(8)) Then MensajeError += "Forma de pago,"
        If String.IsNullOrEmpty(HeaderString(10)) Then MensajeError += "Metodo de Pago,"
        If String.IsNullOrEmpty(HeaderString(12)) Then MensajeError += "Moneda,"
        If String.IsNullOrEmpty(HeaderString(14)) Then MensajeError += "No. de Control,"
        If String.IsNullOrEmpty(HeaderString(19)) Then MensajeError += "ClaveCliente,"
        If String.IsNullOrEmpty(HeaderString(20)) Then MensajeError += "Receptor Rfc,"
        If String.IsNullOrEmpty(HeaderString(21)) Then MensajeError += "Receptor Nombre Comercial,"
        If String.IsNullOrEmpty(HeaderString(22)) Then MensajeError += "Receptor Razon Social ,"
        If String.IsNullOrEmpty(HeaderString(23)) Then MensajeError += "Receptor Calle,"
        If String.IsNullOrEmpty(HeaderString(24)) Then MensajeError += "Receptor noExterior,"
        If String.IsNullOrEmpty(HeaderString(27)) Then MensajeError += "Receptor Colonia,"
        If String.IsNullOrEmpty(HeaderString(29)) Then MensajeError += "Receptor Municipio,"
        If String.IsNullOrEmpty(HeaderString(30)) Then MensajeError += "Receptor Estado,"
        If String.IsNullOrEmpty(HeaderString(31)) Then MensajeError += "Receptor Pais,"
        If String.IsNullOrEmpty(HeaderString(32)) Then MensajeError += "Receptor CodigoPostal,"
        If String.IsNullOrEmpty(HeaderString(41)) Then MensajeError += "UsoCFDI,"
        If String.IsNullOrEmpty(HeaderString(42)) Then MensajeError += "Subtotal,"
        If String.IsNullOrEmpty(HeaderString(51)) Then MensajeError += "TasaIva,"
        If String.IsNullOrEmpty(HeaderString(52)) Then MensajeError += "TotalIva,"
        If String.IsNullOrEmpty(HeaderString(53)) Then MensajeError += "TotalImporte,"
        '--------------------------------------------------------------------------------------------------

        If Not String.IsNullOrEmpty(MensajeError) Then
            ' The result is either empty or exactly three entries: code "006", a title and a
            ' message. For example, missing Serie and Moneda give "(Serie,Moneda,)" in the
            ' message, with the trailing comma kept.
            erroresCampos.Add("006")
            erroresCampos.Add("Error en campos obligatorios")
            erroresCampos.Add($"No se envió un campo obligatorio en el Layout ({MensajeError}), se especifiacrá el campo.")
            Return erroresCampos
        Else
            Return erroresCampos
        End If
    End Function

    ''' <summary>
    ''' Returns the rows with a positive NUM_DOC from the table registered under the fixed key, or
    ''' Nothing when no table name is found.
    ''' </summary>
    Public Function GetSeriesTerra() As DataTable
        Try
            Dim mMaestraDao As New CLS_MAESTRA With {.ConnectionString = SystemConnectionString}
            Dim mSql As String
            ' The key is resolved to a table name by CLS_MAESTRA using the system connection
            ' string, and that name is placed into the query text.
            Dim tableName = mMaestraDao.GetHeaderTableName("Tab_CIAXTIPO_Terra")

            If Not String.IsNullOrEmpty(tableName) Then
                mSql = $"SELECT * FROM {tableName} WHERE NUM_DOC > 0"

                Return SqlHelper.ExecuteDatatable(mSql, SystemConnectionString)
            End If

            Return Nothing
        Catch ex As Exception
            ' The exception is rethrown with its message only, so the caller sees a plain
            ' Exception without the original type.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Checks required positions of a payment header array and reports missing fields in the same
    ''' three-entry form as the invoice check.
    ''' </summary>
    Public Function VerificarCamposObligatoriosPagos(HeaderString() As String) As List(Of String)
        Dim erroresCampos As New List(Of String)
        Dim MensajeError As String = ""

        'Validar que los campos obligatorios no vengan vacios
        If String.IsNullOrEmpty(HeaderString(1)) Then MensajeError += "Header,"
        ' Every checked position is one higher than the position ImportDocuments reads from an H
        ' line. Version is checked at 2 here and read at 1 there, and NoDeControl at 3 here and 2
        ' there.
        If String.IsNullOrEmpty(HeaderString(2)) Then MensajeError += "Version,"
        If String.IsNullOrEmpty(HeaderString(3)) Then MensajeError += "NoDeControl,"
        If String.IsNullOrEmpty(HeaderString(6)) Then MensajeError += "RFC Cliente,"
        If String.IsNullOrEmpty(HeaderString(7)) Then MensajeError += "Razon Social,"
        If String.IsNullOrEmpty(HeaderString(9)) Then MensajeError += "FechaPago,"
        If String.IsNullOrEmpty(HeaderString(10)) Then MensajeError += "FormaDePago,"
        If String.IsNullOrEmpty(HeaderString(11)) Then MensajeError += "MonedaP,"
        If String.IsNullOrEmpty(HeaderString(13)) Then MensajeError += "IdSucursal,"

        If Not String.IsNullOrEmpty(MensajeError) Then
            erroresCampos.Add("006")
            erroresCampos.Add("Error en campos obligatorios")
            erroresCampos.Add($"No se envió un campo obligatorio en el Layout ({MensajeError}), se especifiacrá el campo.")
            Return erroresCampos
        Else
            Return erroresCampos
        End If
    End Function

    ''' <summary>
    ''' Loads the company record with the system connection string and returns its RFC. It is called
    ''' for each invoice or payment header that is not in multi-company mode.
    ''' </summary>
    Private Function GetCompanyEmisorRfc() As String
        Dim RFCEmisor As String = String.Empty
        Try
            Dim _CompaniaBAL As New CLS_CompaniaBAL With {.ConnectionString = SystemConnectionString}
            Dim _CompaniaInfo As CLS_CompaniaInfo = _CompaniaBAL.GetCompaniaInfo()

            If Not _CompaniaInfo Is Nothing Then RFCEmisor = _CompaniaInfo.Rfc

            Return RFCEmisor
        Catch ex As Exception
            ' A failed lookup, like a missing company record, gives an empty RFC instead of an
            ' error, so the import goes on with a blank emisor RFC.
            Return String.Empty
        End Try

    End Function

End Class
