Namespace EntityObjects

    ''' <summary>
    ''' An operation of the generic SQL interface: a document that another system (an ERP, the
    ''' interface text files, the kiosk's tickets) leaves in the interface tables to be invoiced,
    ''' with the feedback the invoicing writes back (UUID, folio, status).
    ''' </summary>
    Public Class CLS_InterfaseGenericOperationInfo
        Inherits CLS_OperacionInfo

        ''' <summary>
        ''' Data objects whose property names become column names by reflection in
        ''' CLS_GenericSQLInterfaseDAO. Each writable String, Decimal, Integer, Date or Boolean
        ''' property of the operation, a payment or a paid document is one column, named by its
        ''' upper-cased name, except the renamed ones such as RfcEmisor, stored in RFC. Adding,
        ''' renaming or retyping such a property therefore changes which columns are read and
        ''' written. Lists and nested objects are not columns: the foreign-trade complement travels
        ''' as one XML text, and a payment's documents go to their own table. String properties
        ''' start as "", so a NULL column, which reading skips, leaves "" rather than Nothing.
        ''' </summary>
        Public Property RfcEmisor As String = ""
        Public Property Version As String = ""
        Public Property TipoRelacionCFDIRelacionado As String = ""
        Public Property UUIDCFDIRelacionado As String = ""
        Public Property ResidenciaFiscal As String = ""
        Public Property NumRegIdTrib As String = ""
        ''' <summary>
        ''' Stored as numeric(18,6), which keeps six decimals and up to twelve integer digits. A
        ''' rate of 0.08 is kept exactly.
        ''' </summary>
        Public Property IepsPorciento As Decimal
        Public Property IepsImporte As Decimal
        Public Property ISHPorciento As Decimal
        Public Property ISHImporte As Decimal
        ''' <summary>
        ''' Written back with every other column by UpdateFeedBackInfo.
        ''' </summary>
        Public Property Estatus As String = ""
        Public Property Observaciones6 As String = ""
        Public Property Observaciones7 As String = ""
        Public Property Observaciones8 As String = ""
        Public Property Observaciones9 As String = ""
        ''' <summary>
        ''' The operation numbers these from 1 (EXTRANUMERICO1). A payment's first one has no digit
        ''' (EXTRANUMERICO).
        ''' </summary>
        Public Property ExtraNumerico1 As Decimal
        Public Property ExtraNumerico2 As Decimal
        Public Property ExtraNumerico3 As Decimal
        Public Property ExtraNumerico4 As Decimal
        Public Property ExtraNumerico5 As Decimal
        Public Property ExtraNumerico6 As Decimal
        Public Property ExtraNumerico7 As Decimal
        Public Property ExtraNumerico8 As Decimal
        Public Property ExtraNumerico9 As Decimal
        ''' <summary>
        ''' Becomes a bit column named ESEDITABLE. Upper-casing ignores the lowercase start.
        ''' </summary>
        Public Property esEditable As Boolean
        Public Property SerieFolioFiscalOriginal As String = ""
        Public Property FolioFiscalOriginal As String = ""
        Public Property MontoFolioFiscalOriginal As Decimal
        ''' <summary>
        ''' Insert replaces only FechaFactura's Date.MinValue with the current time, not this
        ''' date's.
        ''' </summary>
        Public Property FechaFolioFiscalOriginal As Date
        ''' <summary>
        ''' Typed String, so its column is nvarchar(max) and its text is stored as given, not as
        ''' numeric(18,6).
        ''' </summary>
        Public Property MontoCFDisRelacionados As String = ""
        Public Property DalvatixFileNameTXT As String = ""
        Public Property IDCliente As Integer
        Public Property ImpuestosLocales As String = ""
        Public Property PDFFile As String = ""
        ''' <summary>
        ''' The foreign-trade complement (Comercio Exterior), when the document carries one.
        ''' </summary>
        Public Property CCE As New List(Of Complementos.CLS_ComercioExteriorInfo)
    End Class

End Namespace

Namespace EntityObjects.Complementos

    ''' <summary>
    ''' The foreign-trade complement (Comercio Exterior) of an interface operation.
    ''' </summary>
    Public Class CLS_ComercioExteriorInfo
        ''' <summary>
        ''' This class and the ones below are never columns; they are only serialized to the XML of
        ''' COMERCIOEXTERIOR. Property names become element names, so renaming one means XML stored
        ''' earlier no longer fills it when read back.
        ''' </summary>
        Public Property Version As String = ""
        Public Property MotivoTraslado As String = ""
        Public Property TipoOperacion As String = ""
        Public Property ClaveDePedimento As String = ""
        ''' <summary>
        ''' Nullable, so "not given" (Nothing) stays apart from 0.
        ''' </summary>
        Public Property CertificadoOrigen As Integer?
        Public Property NumCertificadoOrigen As String = ""
        Public Property NumeroExportadorConfiable As String = ""
        Public Property Incoterm As String = ""
        Public Property Subdivision As Integer?
        Public Property Observaciones As String = ""
        Public Property TipoCambioUSD As Decimal
        Public Property TotalUSD As Decimal
        ''' <summary>
        ''' The nested parts start as empty objects, so a caller can set Emisor.Domicilio.Calle
        ''' without creating them first. They are serialized even when left unset.
        ''' </summary>
        Public Property Emisor As New CLS_Emisor
        Public Property Propietario As New CLS_Propietario
        Public Property Receptor As New CLS_Receptor
        Public Property Destinatario As New CLS_Destinatario
        Public Property Mercancias As New List(Of CLS_Mercancia)
    End Class

    ''' <summary>
    ''' Shared address shape for Emisor, Receptor and Destinatario.
    ''' </summary>
    Public Class CLS_Domicilio
        Public Property Calle As String = ""
        Public Property NumeroExterior As String = ""
        Public Property NumeroInterior As String = ""
        Public Property Colonia As String = ""
        Public Property Localidad As String = ""
        Public Property Referencia As String = ""
        Public Property Municipio As String = ""
        Public Property Estado As String = ""
        Public Property Pais As String = ""
        Public Property CodigoPostal As String = ""
    End Class

    Public Class CLS_Emisor
        Public Property Curp As String = ""
        Public Property Domicilio As New CLS_Domicilio
    End Class

    Public Class CLS_Propietario
        Public Property NumRegIdTrib As String = ""
        Public Property ResidenciaFiscal As String = ""
    End Class

    Public Class CLS_Receptor
        Public Property Curp As String = ""
        Public Property NumRegIdTrib As String = ""
        Public Property Domicilio As New CLS_Domicilio
    End Class

    Public Class CLS_Destinatario
        Public Property NumRegIdTrib As String = ""
        Public Property Rfc As String = ""
        Public Property Curp As String = ""
        Public Property Nombre As String = ""
        Public Property Domicilio As New CLS_Domicilio
    End Class

    Public Class CLS_Mercancia
        Public Property NoIdentificacion As String = ""
        Public Property FraccionArancelaria As String = ""
        Public Property CantidadAduana As Decimal
        Public Property UnidadAduana As String = ""
        Public Property ValorUnitarioAduana As Decimal
        Public Property ValorDolares As Decimal
        ''' <summary>
        ''' Starts empty, so each goods item can carry any number of specific descriptions,
        ''' including none.
        ''' </summary>
        Public Property DescripcionesEspecificas As New List(Of CLS_DescripcionEspecifica)
    End Class

    Public Class CLS_DescripcionEspecifica
        Public Property Marca As String = ""
        Public Property Modelo As String = ""
        Public Property SubModelo As String = ""
        Public Property NumeroSerie As String = ""
    End Class

    ''' <summary>
    ''' A payment (complemento de pagos) of the interface, with the documents it pays.
    ''' </summary>
    Public Class CLS_InterphasePago
        ''' <summary>
        ''' Each scalar property here becomes a column of PagoEncabezado. For example, NoDeControl
        ''' becomes NODECONTROL, which VerificaPago counts.
        ''' </summary>
        Public Property Version As String = ""
        Public Property NoDeControl As String = ""
        Public Property CuentaPago As String = ""
        Public Property EmisorRFC As String = ""
        Public Property RFC As String = ""
        Public Property RazonSocial As String = ""
        Public Property ReceptorEmail As String = ""
        ''' <summary>
        ''' A String, so its column is nvarchar(max) and not datetime; the date is kept as the text
        ''' given.
        ''' </summary>
        Public Property FechaPago As String = ""
        Public Property FormaDePagoP As String = ""
        Public Property MonedaP As String = ""
        Public Property TipoCambioP As Decimal
        Public Property IdSucursal As Integer
        Public Property NumOperacion As String = ""
        Public Property RfcEmisorCtaOrd As String = ""
        Public Property NomBancoOrdExt As String = ""
        Public Property CtaOrdenante As String = ""
        Public Property RfcEmisorCtaBen As String = ""
        Public Property CtaBeneficiario As String = ""
        Public Property TipoCadPago As String = ""
        Public Property CertPago As String = ""
        Public Property CadPago As String = ""
        Public Property SelloPago As String = ""
        ''' <summary>
        ''' Stored as numeric(18,6).
        ''' </summary>
        Public Property Monto As Decimal
        Public Property DalvatixFileNameTXT As String = ""
        Public Property Estatus As String = ""
        Public Property Observaciones As String = ""
        Public Property Observaciones2 As String = ""
        Public Property Observaciones3 As String = ""
        Public Property Observaciones4 As String = ""
        Public Property Observaciones5 As String = ""
        Public Property Observaciones6 As String = ""
        Public Property Observaciones7 As String = ""
        Public Property Observaciones8 As String = ""
        Public Property Observaciones9 As String = ""
        Public Property Observaciones10 As String = ""
        Public Property Extranumerico As Decimal
        Public Property Extranumerico2 As Decimal
        Public Property Extranumerico3 As Decimal
        Public Property Extranumerico4 As Decimal
        Public Property Extranumerico5 As Decimal
        Public Property Extranumerico6 As Decimal
        Public Property Extranumerico7 As Decimal
        Public Property Extranumerico8 As Decimal
        Public Property Extranumerico9 As Decimal
        Public Property Extranumerico10 As Decimal
        Public Property TipoRelacionCFDIRelacionado As String = ""
        Public Property UUIDCFDIRelacionado As String = ""
        ''' <summary>
        ''' Although its name reads like a flag, it is a Decimal and therefore a numeric(18,6)
        ''' column.
        ''' </summary>
        Public Property ERPProcesado As Decimal
        Public Property IDCliente As Integer
        Public Property esEditable As Boolean
        ''' <summary>
        ''' Not a column. InsertPago stores each document in PagoDocumentos with this payment's
        ''' identity in IDPAGO, and treats Nothing as an empty list.
        ''' </summary>
        Public Property Documentos As New List(Of CLS_InterphaseDoctoRelacionado)
    End Class

    ''' <summary>
    ''' A document paid by an interface payment.
    ''' </summary>
    Public Class CLS_InterphaseDoctoRelacionado
        ''' <summary>
        ''' Each scalar property becomes a column of PagoDocumentos next to the table's own ID and
        ''' IDPAGO. A property upper-casing to either of those names would clash with them.
        ''' </summary>
        Public Property IdDocumento As String = ""
        Public Property NoDeControl As String = ""
        Public Property Serie As String = ""
        Public Property Folio As String = ""
        Public Property MonedaDR As String = ""
        Public Property MetodoDePagoDR As String = ""
        Public Property TipoCambioDR As Decimal
        ''' <summary>
        ''' A Decimal, so the installment number is a numeric(18,6) column.
        ''' </summary>
        Public Property NumParcialidad As Decimal
        Public Property ImpSaldoAnt As Decimal
        Public Property ImpPagado As Decimal
        Public Property ImpSaldoInsoluto As Decimal
        Public Property Observaciones As String = ""
        Public Property Observaciones2 As String = ""
        Public Property Observaciones3 As String = ""
        Public Property Observaciones4 As String = ""
        Public Property Observaciones5 As String = ""
        Public Property Observaciones6 As String = ""
        Public Property Observaciones7 As String = ""
        Public Property Observaciones8 As String = ""
        Public Property Observaciones9 As String = ""
        Public Property Observaciones10 As String = ""
        Public Property Extranumerico As Decimal
        Public Property Extranumerico2 As Decimal
        Public Property Extranumerico3 As Decimal
        Public Property Extranumerico4 As Decimal
        Public Property Extranumerico5 As Decimal
        Public Property Extranumerico6 As Decimal
        Public Property Extranumerico7 As Decimal
        Public Property Extranumerico8 As Decimal
        Public Property Extranumerico9 As Decimal
        Public Property Extranumerico10 As Decimal
    End Class

End Namespace
