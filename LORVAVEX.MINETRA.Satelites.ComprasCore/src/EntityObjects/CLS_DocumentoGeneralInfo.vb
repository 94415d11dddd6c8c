Namespace EntityObjects
''' <summary>
''' Header of a purchase document. It holds the supplier and department, totals, taxes,
''' withholdings, references to related documents, and its line items in Detalle.
''' </summary>
Public Class CLS_DocumentoGeneralInfo
#Region "Class Member Declarations"
    ''' <summary>
    ''' FieldNames has no entry for the line list. The lines map through
    ''' CLS_DocumentoGeneralDETInfo.FieldNames.
    ''' </summary>
    Private m_DETALLE As List(Of CLS_DocumentoGeneralDETInfo)
    ''' <summary>
    ''' Id is an Integer and Documento a Double. They are separate members, and setting one never
    ''' changes the other.
    ''' </summary>
    Private m_Id As Integer
    Private m_TipodeDocumento As Double
    ''' <summary>
    ''' FueFaltante, Estatus, Uso and Prioridad are plain Strings with no fixed set of values
    ''' enforced here. Each reads Nothing until set.
    ''' </summary>
    Private m_FueFaltante As String
    Private m_ClaveProveedor As String
    Private m_NombreProveedor As String
    Private m_ClaveDepartamen As String
    Private m_NombreDepartame As String
    Private m_Uso As String
    Private m_Estatus As String
    ''' <summary>
    ''' TipoDescuento and Descuento are stored apart from TotalDescuentos. Nothing here applies the
    ''' discount, so setting a Descuento of 10 leaves TotalDescuentos at whatever the caller last
    ''' set.
    ''' </summary>
    Private m_TipoDescuento As String
    Private m_Descuento As Double
    Private m_TotalSubTotal As Double
    ''' <summary>
    ''' PorcTotalIVA is not derived from the lines' PorcIVA values. A document whose lines carry 16
    ''' and 0 still reads whatever single rate the caller stored here.
    ''' </summary>
    Private m_PorcTotalIVA As Double
    Private m_TotalIVA As Double
    Private m_TotalDescuentos As Double
    Private m_TotalGeneral As Double
    Private m_TipodeIVA As String
    ''' <summary>
    ''' Factura, OrdendeCompra, NumRequisicion and NumReqCompra are Strings, while REF1, REF2,
    ''' Documento and the Docto fields are Doubles. Matching one kind against the other needs a
    ''' conversion, and that drops leading zeros: CDbl("00123") gives 123, so "00123" and "123" land
    ''' on the same number.
    ''' </summary>
    Private m_Factura As String
    Private m_OrdendeCompra As String
    Private m_NumRequisicion As String
    Private m_NumReqCompra As String
    Private m_Observaciones1 As String
    Private m_Observaciones2 As String
    ''' <summary>
    ''' TiempoEntrega is free text, separate from FechaEntrega. Nothing here derives one from the
    ''' other.
    ''' </summary>
    Private m_TiempoEntrega As String
    ''' <summary>
    ''' Date is a value type, so an unset FechaEntrega or FechaDocumento reads as 1/1/0001 00:00:00,
    ''' never Nothing.
    ''' </summary>
    Private m_FechaEntrega As Date
    Private m_CondicionesPago As String
    Private m_Documento As Double
    ''' <summary>
    ''' REF1 and REF2 are bare Doubles that default to 0. Nothing here says what kind of document
    ''' each points to.
    ''' </summary>
    Private m_REF1 As Double
    Private m_REF2 As Double
    Private m_FechaDocumento As Date
    Private m_RetIVA As Double
    Private m_RetISR As Double
    Private m_RetFlete As Double
    Private m_RetIVAxArren As Double
    Private m_RetISRxArren As Double
    ''' <summary>
    ''' The header IEPS is not summed from the lines' ValorIEPS. After a line's ValorIEPS is edited
    ''' from 5 to 8, this value stays at whatever was last stored.
    ''' </summary>
    Private m_IEPS As Double
    Private m_GranTotal As Double
    Private m_Autorizada As String
    ''' <summary>
    ''' QuienAutoriza is stored apart from Autorizada. Nothing here clears or sets one when the
    ''' other changes.
    ''' </summary>
    Private m_QuienAutoriza As String
    Private m_ProcesadaOC As String
    ''' <summary>
    ''' The Docto fields are independent Doubles defaulting to 0. None is set from another, and a
    ''' header can carry any mix of them.
    ''' </summary>
    Private m_DoctoSD As Double
    Private m_DoctoRA As Double
    Private m_DoctoRC As Double
    Private m_DoctoOrigen As Double
    Private m_Prioridad As String
    ''' <summary>
    ''' The field is a String, so the initializer stores the text "False". The Boolean property
    ''' converts on each access, which makes a new document read Definitiva = False. After any set,
    ''' the field holds "True" or "False".
    ''' </summary>
    Private m_Definitiva As String = False


#End Region
    ''' <summary>
    ''' Creates an empty list so a new document can have lines added straight away. Detalle becomes
    ''' Nothing only if a caller assigns Nothing.
    ''' </summary>
    Public Sub New()
        ' Only Detalle gets a value here. Every String member other than m_Definitiva starts as
        ' Nothing and every Double as 0.
        m_DETALLE = New List(Of CLS_DocumentoGeneralDETInfo)
    End Sub
    ''' <summary>
    ''' Each constant holds the same text as the property it names, with Id as the one exception.
    ''' Every property except Detalle has one. As Const values, their text is compiled into calling
    ''' assemblies, so changing one needs those callers rebuilt.
    ''' </summary>
    Public Class FieldNames
        ''' <summary>
        ''' The key column is lower-case "num_doc". CLS_ConfigGeneralInfo and CLS_ListaPreciosInfo
        ''' spell it "Num_Doc".
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const Documento As String = "Documento"
        Public Const TipodeDocumento As String = "TipodeDocumento"
        Public Const OrdendeCompra As String = "OrdendeCompra"
        Public Const NumRequisicion As String = "NumRequisicion"
        Public Const NumReqCompra As String = "NumReqCompra"
        Public Const FechaDocumento As String = "FechaDocumento"
        Public Const Factura As String = "Factura"
        Public Const Estatus As String = "Estatus"
        Public Const ClaveProveedor As String = "ClaveProveedor"
        Public Const NombreProveedor As String = "NombreProveedor"
        Public Const ClaveDepartamen As String = "ClaveDepartamen"
        Public Const NombreDepartame As String = "NombreDepartame"
        Public Const TotalSubTotal As String = "TotalSubTotal"
        Public Const TipoDescuento As String = "TipoDescuento"
        Public Const Descuento As String = "Descuento"
        Public Const TotalDescuentos As String = "TotalDescuentos"
        Public Const TipodeIVA As String = "TipodeIVA"
        Public Const PorcTotalIVA As String = "PorcTotalIVA"
        Public Const TotalIVA As String = "TotalIVA"
        Public Const TotalGeneral As String = "TotalGeneral"
        Public Const RetIVA As String = "RetIVA"
        Public Const RetISR As String = "RetISR"
        Public Const RetFlete As String = "RetFlete"
        Public Const RetIVAxArren As String = "RetIVAxArren"
        Public Const RetISRxArren As String = "RetISRxArren"
        Public Const IEPS As String = "IEPS"
        Public Const GranTotal As String = "GranTotal"
        Public Const Autorizada As String = "Autorizada"
        Public Const QuienAutoriza As String = "QuienAutoriza"
        Public Const ProcesadaOC As String = "ProcesadaOC"
        Public Const REF1 As String = "REF1"
        Public Const REF2 As String = "REF2"
        Public Const Observaciones1 As String = "Observaciones1"
        Public Const Observaciones2 As String = "Observaciones2"
        Public Const TiempoEntrega As String = "TiempoEntrega"
        Public Const FechaEntrega As String = "FechaEntrega"
        Public Const CondicionesPago As String = "CondicionesPago"
        Public Const Uso As String = "Uso"
        Public Const DoctoSD As String = "DoctoSD"
        Public Const DoctoRA As String = "DoctoRA"
        Public Const DoctoRC As String = "DoctoRC"
        Public Const DoctoOrigen As String = "DoctoOrigen"
        Public Const Prioridad As String = "Prioridad"
        Public Const Definitiva As String = "Definitiva"
        Public Const FueFaltante As String = "FueFaltante"
    End Class
#Region "Class Property Declarations"
    ''' <summary>
    ''' The setter keeps the list reference it is given. Later changes made through that list show
    ''' up in this document, and changes made here show up in it.
    ''' </summary>
    Public Property Detalle() As List(Of CLS_DocumentoGeneralDETInfo)
        Get
            ' The getter returns the stored list itself, not a copy, so doc.Detalle.Add(linea)
            ' changes this document directly. After a caller assigns Nothing, the getter returns
            ' Nothing and the same Add call throws NullReferenceException.
            Return m_DETALLE
        End Get
        Set(ByVal value As List(Of CLS_DocumentoGeneralDETInfo))
            m_DETALLE = value
        End Set
    End Property
    ''' <summary>
    ''' Id accepts any Integer, including 0 and negatives. Nothing here marks a value as unset.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' TipodeDocumento is a Double, the same type as CLS_TipoDocumentoInfo.TipodeDocumento, so the
    ''' two compare without conversion.
    ''' </summary>
    Public Property TipodeDocumento() As Double
        Get
            Return m_TipodeDocumento
        End Get
        Set(ByVal Value As Double)
            m_TipodeDocumento = Value
        End Set
    End Property
    Public Property FueFaltante() As String
        Get
            Return m_FueFaltante
        End Get
        Set(ByVal Value As String)
            m_FueFaltante = Value
        End Set
    End Property
    ''' <summary>
    ''' ClaveProveedor and NombreProveedor are set separately, and nothing here looks up the name
    ''' from the key. Changing the key alone leaves the old name in place, and the same holds for
    ''' ClaveDepartamen and NombreDepartame.
    ''' </summary>
    Public Property ClaveProveedor() As String
        Get
            Return m_ClaveProveedor
        End Get
        Set(ByVal Value As String)
            m_ClaveProveedor = Value
        End Set
    End Property
    Public Property NombreProveedor() As String
        Get
            Return m_NombreProveedor
        End Get
        Set(ByVal Value As String)
            m_NombreProveedor = Value
        End Set
    End Property
    Public Property ClaveDepartamen() As String
        Get
            Return m_ClaveDepartamen
        End Get
        Set(ByVal Value As String)
            m_ClaveDepartamen = Value
        End Set
    End Property
    Public Property NombreDepartame() As String
        Get
            Return m_NombreDepartame
        End Get
        Set(ByVal Value As String)
            m_NombreDepartame = Value
        End Set
    End Property
    Public Property Uso() As String
        Get
            Return m_Uso
        End Get
        Set(ByVal Value As String)
            m_Uso = Value
        End Set
    End Property
    Public Property Estatus() As String
        Get
            Return m_Estatus
        End Get
        Set(ByVal Value As String)
            m_Estatus = Value
        End Set
    End Property
    Public Property TipoDescuento() As String
        Get
            Return m_TipoDescuento
        End Get
        Set(ByVal Value As String)
            m_TipoDescuento = Value
        End Set
    End Property
    ''' <summary>
    ''' Descuento has no range check. A value above 100 or below 0 is stored as given, whatever
    ''' TipoDescuento holds.
    ''' </summary>
    Public Property Descuento() As Double
        Get
            Return m_Descuento
        End Get
        Set(ByVal Value As Double)
            m_Descuento = Value
        End Set
    End Property
    ''' <summary>
    ''' The totals are plain stored values. Nothing here sums them from Detalle, so after lines are
    ''' added, removed or changed, the caller must recompute TotalSubTotal, TotalIVA,
    ''' TotalDescuentos, TotalGeneral and GranTotal.
    ''' </summary>
    Public Property TotalSubTotal() As Double
        Get
            Return m_TotalSubTotal
        End Get
        Set(ByVal Value As Double)
            m_TotalSubTotal = Value
        End Set
    End Property
    Public Property PorcTotalIVA() As Double
        Get
            Return m_PorcTotalIVA
        End Get
        Set(ByVal Value As Double)
            m_PorcTotalIVA = Value
        End Set
    End Property
    Public Property TotalIVA() As Double
        Get
            Return m_TotalIVA
        End Get
        Set(ByVal Value As Double)
            m_TotalIVA = Value
        End Set
    End Property
    Public Property TotalDescuentos() As Double
        Get
            Return m_TotalDescuentos
        End Get
        Set(ByVal Value As Double)
            m_TotalDescuentos = Value
        End Set
    End Property
    Public Property TotalGeneral() As Double
        Get
            Return m_TotalGeneral
        End Get
        Set(ByVal Value As Double)
            m_TotalGeneral = Value
        End Set
    End Property
    ''' <summary>
    ''' TipodeIVA is a String, separate from the numeric PorcTotalIVA. Nothing here checks that the
    ''' two agree.
    ''' </summary>
    Public Property TipodeIVA() As String
        Get
            Return m_TipodeIVA
        End Get
        Set(ByVal Value As String)
            m_TipodeIVA = Value
        End Set
    End Property
    Public Property Factura() As String
        Get
            Return m_Factura
        End Get
        Set(ByVal Value As String)
            m_Factura = Value
        End Set
    End Property
    Public Property OrdendeCompra() As String
        Get
            Return m_OrdendeCompra
        End Get
        Set(ByVal Value As String)
            m_OrdendeCompra = Value
        End Set
    End Property
    Public Property NumRequisicion() As String
        Get
            Return m_NumRequisicion
        End Get
        Set(ByVal Value As String)
            m_NumRequisicion = Value
        End Set
    End Property
    Public Property NumReqCompra() As String
        Get
            Return m_NumReqCompra
        End Get
        Set(ByVal Value As String)
            m_NumReqCompra = Value
        End Set
    End Property
    Public Property Observaciones1() As String
        Get
            Return m_Observaciones1
        End Get
        Set(ByVal Value As String)
            m_Observaciones1 = Value
        End Set
    End Property
    Public Property Observaciones2() As String
        Get
            Return m_Observaciones2
        End Get
        Set(ByVal Value As String)
            m_Observaciones2 = Value
        End Set
    End Property
    Public Property TiempoEntrega() As String
        Get
            Return m_TiempoEntrega
        End Get
        Set(ByVal Value As String)
            m_TiempoEntrega = Value
        End Set
    End Property
    ''' <summary>
    ''' FechaEntrega is not checked against FechaDocumento, so a delivery date before the document
    ''' date is stored as given. Comparing with Date.MinValue detects an unset date, but a caller
    ''' that sets that value explicitly looks the same.
    ''' </summary>
    Public Property FechaEntrega() As Date
        Get
            Return m_FechaEntrega
        End Get
        Set(ByVal Value As Date)
            m_FechaEntrega = Value
        End Set
    End Property
    Public Property CondicionesPago() As String
        Get
            Return m_CondicionesPago
        End Get
        Set(ByVal Value As String)
            m_CondicionesPago = Value
        End Set
    End Property
    ''' <summary>
    ''' Documento is a Double like TipodeDocumento. A number assigned from the Integer 1500 reads
    ''' back as 1500.0 and compares equal to 1500.
    ''' </summary>
    Public Property Documento() As Double
        Get
            Return m_Documento
        End Get
        Set(ByVal Value As Double)
            m_Documento = Value
        End Set
    End Property
    Public Property REF1() As Double
        Get
            Return m_REF1
        End Get
        Set(ByVal Value As Double)
            m_REF1 = Value
        End Set
    End Property
    Public Property REF2() As Double
        Get
            Return m_REF2
        End Get
        Set(ByVal Value As Double)
            m_REF2 = Value
        End Set
    End Property
    ''' <summary>
    ''' FechaDocumento keeps whatever time of day the caller passes. Comparing two documents by
    ''' calendar day therefore needs .Date on both values.
    ''' </summary>
    Public Property FechaDocumento() As Date
        Get
            Return m_FechaDocumento
        End Get
        Set(ByVal Value As Date)
            m_FechaDocumento = Value
        End Set
    End Property
    ''' <summary>
    ''' The withholding amounts and IEPS are stored separately from the totals. Setting them does
    ''' not change TotalGeneral or GranTotal.
    ''' </summary>
    Public Property RetIVA() As Double
        Get
            Return m_RetIVA
        End Get
        Set(ByVal Value As Double)
            m_RetIVA = Value
        End Set
    End Property
    Public Property RetISR() As Double
        Get
            Return m_RetISR
        End Get
        Set(ByVal Value As Double)
            m_RetISR = Value
        End Set
    End Property
    Public Property RetFlete() As Double
        Get
            Return m_RetFlete
        End Get
        Set(ByVal Value As Double)
            m_RetFlete = Value
        End Set
    End Property
    Public Property RetIVAxArren() As Double
        Get
            Return m_RetIVAxArren
        End Get
        Set(ByVal Value As Double)
            m_RetIVAxArren = Value
        End Set
    End Property
    Public Property RetISRxArren() As Double
        Get
            Return m_RetISRxArren
        End Get
        Set(ByVal Value As Double)
            m_RetISRxArren = Value
        End Set
    End Property
    Public Property IEPS() As Double
        Get
            Return m_IEPS
        End Get
        Set(ByVal Value As Double)
            m_IEPS = Value
        End Set
    End Property
    ''' <summary>
    ''' GranTotal is stored apart from TotalGeneral, and nothing here relates them. One can change
    ''' while the other stays as it was.
    ''' </summary>
    Public Property GranTotal() As Double
        Get
            Return m_GranTotal
        End Get
        Set(ByVal Value As Double)
            m_GranTotal = Value
        End Set
    End Property
    Public Property Autorizada() As String
        Get
            Return m_Autorizada
        End Get
        Set(ByVal Value As String)
            m_Autorizada = Value
        End Set
    End Property
    Public Property QuienAutoriza() As String
        Get
            Return m_QuienAutoriza
        End Get
        Set(ByVal Value As String)
            m_QuienAutoriza = Value
        End Set
    End Property
    ''' <summary>
    ''' ProcesadaOC is a String, not a Boolean like Definitiva. Whatever text a caller stores is
    ''' returned unchanged.
    ''' </summary>
    Public Property ProcesadaOC() As String
        Get
            Return m_ProcesadaOC
        End Get
        Set(ByVal Value As String)
            m_ProcesadaOC = Value
        End Set
    End Property
    Public Property DoctoSD() As Double
        Get
            Return m_DoctoSD
        End Get
        Set(ByVal Value As Double)
            m_DoctoSD = Value
        End Set
    End Property
    Public Property DoctoRA() As Double
        Get
            Return m_DoctoRA
        End Get
        Set(ByVal Value As Double)
            m_DoctoRA = Value
        End Set
    End Property
    Public Property DoctoRC() As Double
        Get
            Return m_DoctoRC
        End Get
        Set(ByVal Value As Double)
            m_DoctoRC = Value
        End Set
    End Property
    Public Property DoctoOrigen() As Double
        Get
            Return m_DoctoOrigen
        End Get
        Set(ByVal Value As Double)
            m_DoctoOrigen = Value
        End Set
    End Property
    Public Property Prioridad() As String
        Get
            Return m_Prioridad
        End Get
        Set(ByVal Value As String)
            m_Prioridad = Value
        End Set
    End Property
    ''' <summary>
    ''' Reading converts the stored string back to Boolean. A value set through this property always
    ''' converts back, because the setter writes only "True" or "False".
    ''' </summary>
    Public Property Definitiva() As Boolean
        Get
            ' Each read parses the stored text again rather than keeping a Boolean, so frequent
            ' reads repeat the String-to-Boolean conversion.
            Return m_Definitiva
        End Get
        Set(ByVal value As Boolean)
            m_Definitiva = value
        End Set
    End Property
#End Region
End Class
End Namespace
