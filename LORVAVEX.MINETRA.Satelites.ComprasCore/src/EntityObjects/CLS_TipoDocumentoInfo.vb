' Holds a document-type entry as plain data: a name, three text settings, numeric type and
' relation values, and a NextFolio number, each behind a pass-through property, plus FieldNames
' constants with Id mapped to num_doc. Nothing here increments NextFolio or checks the relations;
' the class only stores what callers set.
Namespace EntityObjects
Public Class CLS_TipoDocumentoInfo
#Region "Class Member Declarations"
    Private m_Id As Integer
    Private m_Nombre As String
    ''' <summary>
    ''' Declared without As, so this field and the other two untyped fields are Object. The String
    ''' properties over them store the assigned string and convert it back on read, returning
    ''' Nothing until set.
    ''' </summary>
    Private m_Modificable
    Private m_ControldePrecio
    ''' <summary>
    ''' These four are Double, so whole numbers stored here come back as Double and callers must
    ''' convert them to Integer themselves; each reads 0 until set.
    ''' </summary>
    Private m_TipodeDocumento As Double
    Private m_Relacion1 As Double
    Private m_Relacion2 As Double
    Private m_NextFolio As Double
    Private m_GeneraPoliza

#End Region
    Public Class FieldNames
        Public Const Id As String = "num_doc"
        Public Const Nombre As String = "Nombre"
        Public Const Modificable As String = "Modificable"
        Public Const ControldePrecio As String = "ControldePrecio"
        Public Const TipodeDocumento As String = "TipodeDocumento"
        Public Const Relacion1 As String = "Relacion1"
        Public Const Relacion2 As String = "Relacion2"
        Public Const NextFolio As String = "NextFolio"
        Public Const GeneraPoliza As String = "GeneraPoliza"
    End Class

#Region "Class Property Declarations"
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property
    Public Property Nombre() As String
        Get
            Return m_Nombre
        End Get
        Set(ByVal Value As String)
            m_Nombre = Value
        End Set
    End Property
    Public Property Modificable() As String
        Get
            Return m_Modificable
        End Get
        Set(ByVal Value As String)
            m_Modificable = Value
        End Set
    End Property
    Public Property ControldePrecio() As String
        Get
            Return m_ControldePrecio
        End Get
        Set(ByVal Value As String)
            m_ControldePrecio = Value
        End Set
    End Property
    Public Property TipodeDocumento() As Double
        Get
            Return m_TipodeDocumento
        End Get
        Set(ByVal Value As Double)
            m_TipodeDocumento = Value
        End Set
    End Property
    Public Property Relacion1() As Double
        Get
            Return m_Relacion1
        End Get
        Set(ByVal Value As Double)
            m_Relacion1 = Value
        End Set
    End Property
    Public Property Relacion2() As Double
        Get
            Return m_Relacion2
        End Get
        Set(ByVal Value As Double)
            m_Relacion2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain get and set with no locking or increment, so any advance of this number happens in
    ''' calling code.
    ''' </summary>
    Public Property NextFolio() As Double
        Get
            Return m_NextFolio
        End Get
        Set(ByVal Value As Double)
            m_NextFolio = Value
        End Set
    End Property
    Public Property GeneraPoliza() As String
        Get
            Return m_GeneraPoliza
        End Get
        Set(ByVal Value As String)
            m_GeneraPoliza = Value
        End Set
    End Property

#End Region
End Class
End Namespace
