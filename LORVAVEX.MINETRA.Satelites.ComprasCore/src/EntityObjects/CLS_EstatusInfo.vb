' Holds a status entry as plain data: an Integer Id plus Clave and Descripcion strings, each
' behind a read/write property with no logic, and a nested FieldNames class with one name constant
' per property.
Namespace EntityObjects
Public Class CLS_EstatusInfo
#Region "Class Member Declarations"
    Private m_Id As Integer
    Private m_Clave As String
    Private m_Descripcion As String

#End Region
    Public Class FieldNames
        ''' <summary>
        ''' Id pairs with the lower-case name num_doc rather than Id.
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
    End Class
#Region "Class Property Declarations"
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property
    Public Property Clave() As String
        Get
            Return m_Clave
        End Get
        Set(ByVal value As String)
            m_Clave = value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return m_Descripcion
        End Get
        Set(ByVal value As String)
            m_Descripcion = value
        End Set
    End Property
#End Region
End Class
End Namespace
