' Holds one price entry as plain data, linking a supplier key and an article key to a price and a
' purchase date. The properties only pass values through to private fields, and a nested
' FieldNames class gives one name constant per property, with Id mapped to Num_Doc.
Namespace EntityObjects
Public Class CLS_ListaPreciosInfo
#Region "Class Member Declarations"
    Private m_Id As Integer
    Private m_ClaveProveedor As String
    Private m_ClaveArticulo As String
    ''' <summary>
    ''' Double, so prices carry binary floating-point rounding; a value that is never set reads as
    ''' 0.
    ''' </summary>
    Private m_PrecioArticulo As Double
    ''' <summary>
    ''' A Date is a value type, so if never set it reads as Date.MinValue rather than Nothing, and a
    ''' Nothing check cannot tell an empty date from a missing one.
    ''' </summary>
    Private m_FechaCompra As Date


#End Region
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const ClaveProveedor As String = "ClaveProveedor"
        Public Const ClaveArticulo As String = "ClaveArticulo"
        Public Const PrecioArticulo As String = "PrecioArticulo"
        Public Const FechaCompra As String = "FechaCompra"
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
    Public Property ClaveProveedor() As String
        Get
            Return m_ClaveProveedor
        End Get
        Set(ByVal Value As String)
            m_ClaveProveedor = Value
        End Set
    End Property
    Public Property ClaveArticulo() As String
        Get
            Return m_ClaveArticulo
        End Get
        Set(ByVal Value As String)
            m_ClaveArticulo = Value
        End Set
    End Property
    Public Property PrecioArticulo() As Double
        Get
            Return m_PrecioArticulo
        End Get
        Set(ByVal Value As Double)
            m_PrecioArticulo = Value
        End Set
    End Property
    Public Property FechaCompra() As Date
        Get
            Return m_FechaCompra
        End Get
        Set(ByVal Value As Date)
            m_FechaCompra = Value
        End Set
    End Property
#End Region
End Class
End Namespace
