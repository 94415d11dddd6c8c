Namespace EntityObjects
''' <summary>
''' One line item of a purchase document. The header record, CLS_DocumentoGeneralInfo, holds these
''' lines in its Detalle list.
''' </summary>
Public Class CLS_DocumentoGeneralDETInfo
#Region "Class Member Declarations"
    ''' <summary>
    ''' Id holds the line's own key and is separate from the header's Id. Nothing here ties a line
    ''' to its document except its place in the header's Detalle list.
    ''' </summary>
    Private m_Id As Integer
    ''' <summary>
    ''' FolioProveedor is an Integer, so it holds at most 2,147,483,647. Converting a larger value
    ''' into it, such as a Double of 3000000000, throws OverflowException, unlike the Double
    ''' references further down.
    ''' </summary>
    Private m_FolioProveedor As Integer
    ''' <summary>
    ''' Codigo and Descripcion are stored exactly as given, with no trimming or case change. A
    ''' caller comparing with = therefore treats "A1" and "A1 " as different codes.
    ''' </summary>
    Private m_Codigo As String
    Private m_Descripcion As String
    ''' <summary>
    ''' Cantidad is a Double, so a fractional quantity such as 2.5 is kept as given. Nothing here
    ''' rejects a zero, negative or NaN value.
    ''' </summary>
    Private m_Cantidad As Double
    ''' <summary>
    ''' The percentage fields carry no fixed scale. Nothing here decides whether a rate is stored as
    ''' 16 or as 0.16, so every caller that reads them must agree with the one that wrote them.
    ''' </summary>
    Private m_PorcIVA As Double
    Private m_PorcIEPS As Double
    Private m_ValorIVA As Double
    Private m_ValorIEPS As Double
    Private m_PrecioUnitario As Double
    Private m_SubTotal As Double
    ''' <summary>
    ''' Every numeric field here starts at 0 and every String at Nothing. A new line therefore reads
    ''' zero quantities and prices until the caller fills them.
    ''' </summary>
    Private m_REFDET1 As Double
    ''' <summary>
    ''' Notas reads Nothing until set. In VB, Nothing &amp; "text" gives "text", but calling a
    ''' method such as Trim on it throws NullReferenceException.
    ''' </summary>
    Private m_Notas As String
    ''' <summary>
    ''' The stock quantities from CantSurtir down are independent Doubles. Nothing here checks that
    ''' Minimo is at most Maximo or that any quantity is non-negative, so a line can hold Minimo 10
    ''' with Maximo 5.
    ''' </summary>
    Private m_CantSurtir As Double
    Private m_Existencia As Double
    Private m_CantCompra As Double
    Private m_Minimo As Double
    Private m_Maximo As Double
    Private m_CantSalidas As Double
    Private m_CantReqCompra As Double
    ''' <summary>
    ''' These document references are typed Double. Whole numbers stay exact only up to 2^53
    ''' (9,007,199,254,740,992), and a fractional value is stored as given.
    ''' </summary>
    Private m_DocSalida As Double
    ''' <summary>
    ''' DocReqCompra, DocReqAlmacen and DocSalida are kept as separate fields. A line can carry any
    ''' of them, all of them or none, and an unset one reads 0.
    ''' </summary>
    Private m_DocReqCompra As Double
    Private m_DocReqAlmacen As Double
    Private m_CantReqAlmacen As Double
    Private m_CantAutCompra As Double
    ''' <summary>
    ''' CantFaltante is stored, not derived. It stays the same when CantSurtir or Existencia
    ''' changes.
    ''' </summary>
    Private m_CantFaltante As Double
    ''' <summary>
    ''' Autorizado is an Integer here, while the header's Autorizada is a String. Code that copies
    ''' one into the other has to convert between them.
    ''' </summary>
    Private m_Autorizado As Integer


#End Region
    ''' <summary>
    ''' Each constant names the column for the property of the same name and holds that same text,
    ''' with Id as the one exception. Every property of the class has a constant here. Because these
    ''' are Const, their text is copied into each calling assembly at compile time, so changing a
    ''' value needs those callers rebuilt.
    ''' </summary>
    Public Class FieldNames
        ''' <summary>
        ''' A line's key column is "idDet". The header and the other records here use num_doc or
        ''' Num_Doc instead.
        ''' </summary>
        Public Const Id As String = "idDet"
        Public Const Codigo As String = "Codigo"
        Public Const Descripcion As String = "Descripcion"
        Public Const Cantidad As String = "Cantidad"
        Public Const PrecioUnitario As String = "PrecioUnitario"
        Public Const SubTotal As String = "SubTotal"
        Public Const PorcIVA As String = "PorcIVA"
        Public Const PorcIEPS As String = "PorcIEPS"
        Public Const ValorIVA As String = "ValorIVA"
        Public Const ValorIEPS As String = "ValorIEPS"
        Public Const REFDET1 As String = "REFDET1"
        Public Const Notas As String = "Notas"
        Public Const CantSurtir As String = "CantSurtir"
        Public Const Existencia As String = "Existencia"
        Public Const CantCompra As String = "CantCompra"
        Public Const Minimo As String = "Minimo"
        Public Const Maximo As String = "Maximo"
        Public Const CantSalidas As String = "CantSalidas"
        Public Const CantReqCompra As String = "CantReqCompra"
        Public Const DocSalida As String = "DocSalida"
        Public Const DocReqCompra As String = "DocReqCompra"
        Public Const DocReqAlmacen As String = "DocReqAlmacen"
        Public Const CantReqAlmacen As String = "CantReqAlmacen"
        Public Const CantAutCompra As String = "CantAutCompra"
        Public Const CantFaltante As String = "CantFaltante"
        Public Const FolioProveedor As String = "FolioProveedor"
        Public Const Autorizado As String = "Autorizado"
    End Class
#Region "Class Property Declarations"
    ''' <summary>
    ''' Id accepts any Integer, including 0 and negative numbers. Nothing here treats a particular
    ''' value as unset.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property
    Public Property FolioProveedor() As Integer
        Get
            Return m_FolioProveedor
        End Get
        Set(ByVal Value As Integer)
            m_FolioProveedor = Value
        End Set
    End Property
    Public Property Codigo() As String
        Get
            Return m_Codigo
        End Get
        Set(ByVal Value As String)
            m_Codigo = Value
        End Set
    End Property
    Public Property Descripcion() As String
        Get
            Return m_Descripcion
        End Get
        Set(ByVal Value As String)
            m_Descripcion = Value
        End Set
    End Property
    Public Property Cantidad() As Double
        Get
            Return m_Cantidad
        End Get
        Set(ByVal Value As Double)
            m_Cantidad = Value
        End Set
    End Property
    Public Property PorcIVA() As Double
        Get
            Return m_PorcIVA
        End Get
        Set(ByVal Value As Double)
            m_PorcIVA = Value
        End Set
    End Property
    Public Property PorcIEPS() As Double
        Get
            Return m_PorcIEPS
        End Get
        Set(ByVal Value As Double)
            m_PorcIEPS = Value
        End Set
    End Property
    ''' <summary>
    ''' The setters only store values. Nothing here recomputes SubTotal, ValorIVA or ValorIEPS when
    ''' Cantidad, PrecioUnitario, PorcIVA or PorcIEPS change, so callers must keep these fields in
    ''' step.
    ''' </summary>
    Public Property ValorIVA() As Double
        Get
            Return m_ValorIVA
        End Get
        Set(ByVal Value As Double)
            m_ValorIVA = Value
        End Set
    End Property
    Public Property ValorIEPS() As Double
        Get
            Return m_ValorIEPS
        End Get
        Set(ByVal Value As Double)
            m_ValorIEPS = Value
        End Set
    End Property
    ''' <summary>
    ''' PrecioUnitario has no range check, so a negative price is stored as given.
    ''' </summary>
    Public Property PrecioUnitario() As Double
        Get
            Return m_PrecioUnitario
        End Get
        Set(ByVal Value As Double)
            m_PrecioUnitario = Value
        End Set
    End Property
    ''' <summary>
    ''' Amounts are Double, so decimal sums are inexact: 0.1 + 0.2 gives 0.30000000000000004. Round
    ''' the result before you compare or store it.
    ''' </summary>
    Public Property SubTotal() As Double
        Get
            Return m_SubTotal
        End Get
        Set(ByVal Value As Double)
            m_SubTotal = Value
        End Set
    End Property
    Public Property REFDET1() As Double
        Get
            Return m_REFDET1
        End Get
        Set(ByVal Value As Double)
            m_REFDET1 = Value
        End Set
    End Property
    Public Property Notas() As String
        Get
            Return m_Notas
        End Get
        Set(ByVal Value As String)
            m_Notas = Value
        End Set
    End Property
    Public Property CantSurtir() As Double
        Get
            Return m_CantSurtir
        End Get
        Set(ByVal Value As Double)
            m_CantSurtir = Value
        End Set
    End Property
    Public Property Existencia() As Double
        Get
            Return m_Existencia
        End Get
        Set(ByVal Value As Double)
            m_Existencia = Value
        End Set
    End Property
    Public Property CantCompra() As Double
        Get
            Return m_CantCompra
        End Get
        Set(ByVal Value As Double)
            m_CantCompra = Value
        End Set
    End Property
    Public Property Minimo() As Double
        Get
            Return m_Minimo
        End Get
        Set(ByVal Value As Double)
            m_Minimo = Value
        End Set
    End Property
    Public Property Maximo() As Double
        Get
            Return m_Maximo
        End Get
        Set(ByVal Value As Double)
            m_Maximo = Value
        End Set
    End Property
    Public Property CantSalidas() As Double
        Get
            Return m_CantSalidas
        End Get
        Set(ByVal Value As Double)
            m_CantSalidas = Value
        End Set
    End Property
    Public Property CantReqCompra() As Double
        Get
            Return m_CantReqCompra
        End Get
        Set(ByVal Value As Double)
            m_CantReqCompra = Value
        End Set
    End Property
    Public Property DocSalida() As Double
        Get
            Return m_DocSalida
        End Get
        Set(ByVal Value As Double)
            m_DocSalida = Value
        End Set
    End Property
    Public Property DocReqCompra() As Double
        Get
            Return m_DocReqCompra
        End Get
        Set(ByVal Value As Double)
            m_DocReqCompra = Value
        End Set
    End Property
    Public Property DocReqAlmacen() As Double
        Get
            Return m_DocReqAlmacen
        End Get
        Set(ByVal Value As Double)
            m_DocReqAlmacen = Value
        End Set
    End Property
    Public Property CantReqAlmacen() As Double
        Get
            Return m_CantReqAlmacen
        End Get
        Set(ByVal Value As Double)
            m_CantReqAlmacen = Value
        End Set
    End Property
    Public Property CantAutCompra() As Double
        Get
            Return m_CantAutCompra
        End Get
        Set(ByVal Value As Double)
            m_CantAutCompra = Value
        End Set
    End Property
    Public Property CantFaltante() As Double
        Get
            Return m_CantFaltante
        End Get
        Set(ByVal Value As Double)
            m_CantFaltante = Value
        End Set
    End Property
    ''' <summary>
    ''' Autorizado accepts any Integer. Nothing here limits it to 0 and 1.
    ''' </summary>
    Public Property Autorizado() As Integer
        Get
            Return m_Autorizado
        End Get
        Set(ByVal Value As Integer)
            m_Autorizado = Value
        End Set
    End Property
#End Region
End Class
End Namespace
