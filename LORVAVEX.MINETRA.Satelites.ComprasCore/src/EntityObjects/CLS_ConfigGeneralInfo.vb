' Carries a set of general settings as plain data: private fields behind read/write properties
' with no logic, plus a nested FieldNames class giving one string constant per property. Nothing
' is computed or validated, so values come out exactly as set, apart from the numeric conversion
' on PorcTolerancia, and members that are never set keep their type defaults. The Id property
' pairs with the name Num_Doc rather than Id, which matters to any code that looks members up
' through FieldNames.
Namespace EntityObjects
Public Class CLS_ConfigGeneralInfo
#Region "Class Member Declarations"
    Private m_Id As Integer
    Private m_TopeDePrecios As String
    Private m_NomEmpresa As String
    Private m_ProvAjuste As String
    Private m_DeptoAjustes As String
    Private m_ID_OC As String
    Private m_ID_REQ As String
    Private m_ID_SUR As String
    Private m_ID_RA As String
    Private m_ID_RC As String
    ''' <summary>
    ''' Stored as Double even though its property is typed String; see PorcTolerancia below for how
    ''' the two meet.
    ''' </summary>
    Private m_PorcTolerancia As Double
    Private m_NombreProveedor As String
    Private m_NombreDepto As String
    Private m_fhaSistema As Date
    Private m_Contabilizar As String
    Private m_PreciosConFecha As String
    ''' <summary>
    ''' Auto-implemented, so these three have no m_ field of their own but still have matching
    ''' FieldNames constants.
    ''' </summary>
    Public Property ID_OCS As String
    Public Property ID_OCF As String
    Public Property ID_OCD As String
#End Region
    ''' <summary>
    ''' Each constant's value equals its property name except Id, whose value is Num_Doc; changing a
    ''' value changes the name used by whatever code reads these constants.
    ''' </summary>
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const NomEmpresa As String = "NomEmpresa"
        Public Const ProvAjuste As String = "ProvAjuste"
        Public Const DeptoAjustes As String = "DeptoAjustes"
        Public Const NombreProveedor As String = "NombreProveedor"
        Public Const NombreDepto As String = "NombreDepto"
        Public Const ID_OC As String = "ID_OC"
        Public Const ID_REQ As String = "ID_REQ"
        Public Const ID_SUR As String = "ID_SUR"
        Public Const ID_RA As String = "ID_RA"
        Public Const ID_RC As String = "ID_RC"
        Public Const ID_OCS As String = "ID_OCS"
        Public Const ID_OCF As String = "ID_OCF"
        Public Const ID_OCD As String = "ID_OCD"
        Public Const Contabilizar As String = "Contabilizar"
        Public Const PreciosConFecha As String = "PreciosConFecha"
        Public Const PorcTolerancia As String = "PorcTolerancia"
        Public Const TopeDePrecios As String = "TopeDePrecios"
        Public Const fhaSistema As String = "fhaSistema"
    End Class
#Region "Class Property Declarations"
    ''' <summary>
    ''' Integer key; reads 0 until assigned.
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
    ''' Held as free text; unlike PorcTolerancia, nothing converts or checks it here.
    ''' </summary>
    Public Property TopeDePrecios() As String
        Get
            Return m_TopeDePrecios
        End Get
        Set(ByVal Value As String)
            m_TopeDePrecios = Value
        End Set
    End Property
    Public Property NomEmpresa() As String
        Get
            Return m_NomEmpresa
        End Get
        Set(ByVal Value As String)
            m_NomEmpresa = Value
        End Set
    End Property
    Public Property ProvAjuste() As String
        Get
            Return m_ProvAjuste
        End Get
        Set(ByVal Value As String)
            m_ProvAjuste = Value
        End Set
    End Property
    Public Property DeptoAjustes() As String
        Get
            Return m_DeptoAjustes
        End Get
        Set(ByVal Value As String)
            m_DeptoAjustes = Value
        End Set
    End Property
    Public Property ID_OC() As String
        Get
            Return m_ID_OC
        End Get
        Set(ByVal Value As String)
            m_ID_OC = Value
        End Set
    End Property
    Public Property ID_REQ() As String
        Get
            Return m_ID_REQ
        End Get
        Set(ByVal Value As String)
            m_ID_REQ = Value
        End Set
    End Property
    Public Property ID_SUR() As String
        Get
            Return m_ID_SUR
        End Get
        Set(ByVal Value As String)
            m_ID_SUR = Value
        End Set
    End Property
    Public Property ID_RA() As String
        Get
            Return m_ID_RA
        End Get
        Set(ByVal Value As String)
            m_ID_RA = Value
        End Set
    End Property
    Public Property ID_RC() As String
        Get
            Return m_ID_RC
        End Get
        Set(ByVal Value As String)
            m_ID_RC = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed String over a Double field: the setter converts the text to Double and the getter
    ''' turns the Double back into text. A value such as 5.5 therefore comes back as 5.5,
    ''' non-numeric text raises InvalidCastException on assignment, and a value that is never set
    ''' reads as 0.
    ''' </summary>
    Public Property PorcTolerancia() As String
        Get
            Return m_PorcTolerancia
        End Get
        Set(ByVal Value As String)
            m_PorcTolerancia = Value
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
    Public Property NombreDepto() As String
        Get
            Return m_NombreDepto
        End Get
        Set(ByVal Value As String)
            m_NombreDepto = Value
        End Set
    End Property
    ''' <summary>
    ''' If never set, this returns Date.MinValue, since Date is a value type with no Nothing state.
    ''' </summary>
    Public Property fhaSistema() As Date
        Get
            Return m_fhaSistema
        End Get
        Set(ByVal Value As Date)
            m_fhaSistema = Value
        End Set
    End Property
    Public Property Contabilizar() As String
        Get
            Return m_Contabilizar
        End Get
        Set(ByVal Value As String)
            m_Contabilizar = Value
        End Set
    End Property
    Public Property PreciosConFecha() As String
        Get
            Return m_PreciosConFecha
        End Get
        Set(ByVal Value As String)
            m_PreciosConFecha = Value
        End Set
    End Property

#End Region
End Class
End Namespace
