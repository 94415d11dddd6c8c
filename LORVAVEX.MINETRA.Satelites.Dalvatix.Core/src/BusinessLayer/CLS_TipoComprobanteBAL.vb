Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

''' <summary>
''' The voucher types (book eFact_OperType): key (Clave), description (TypeDescription) and the
''' kind of operation each issues (TipoOperacion).
''' </summary>
Public Class CLS_TipoComprobanteBAL

    Friend Const BookKey As String = "eFact_OperType"
    Friend Const NominaDescription As String = "RECIBOS DE NOMINA"

    Friend ReadOnly m_Book As New CLS_DalvatixBook(BookKey, "Tipos de comprobante", "Clave", "TypeDescription", "TipoOperacion:NUMERO", "ReportName")

    Public Property ConnectionString As String
        Get
            Return m_Book.ConnectionString
        End Get
        Set(ByVal value As String)
            m_Book.ConnectionString = value
        End Set
    End Property

#Region "Book"
    Public Function CheckIfBookExists() As Boolean
        Return m_Book.Exists()
    End Function

    Public Sub CreateBook()
        m_Book.Create(MOD_Funciones.AssemblyName)
    End Sub

    Public Sub CheckFields()
        m_Book.CheckFields(MOD_Funciones.AssemblyName)
    End Sub

    ''' <summary>
    ''' Adds to the book the report field (the print format of each type) when it lacks it.
    ''' </summary>
    Public Sub AlterTableFieldReport()
        m_Book.Verify()
    End Sub

    Public Function GetTipoOperacionBookStructure() As CLS_BookStructure
        Return m_Book.GetBookStructure(MOD_Funciones.AssemblyName)
    End Function
#End Region

    ''' <summary>
    ''' The type with this id (NUM_DOC), Nothing when there is none.
    ''' </summary>
    Public Function GetTipoComprobante(ByVal OperationType As Integer) As CLS_TipoComprobanteInfo
        Return Find("NUM_DOC = @Id", "@Id", OperationType).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The type with this key, Nothing when there is none.
    ''' </summary>
    Public Function GetTipoComprobanteByClave(ByVal Clave As String) As CLS_TipoComprobanteInfo
        Return Find("Clave = @Clave", "@Clave", Clave).FirstOrDefault()
    End Function

    ''' <summary>
    ''' The types: NUM_DOC, Clave, TypeDescription, TipoOperacion.
    ''' </summary>
    Public Function GetTiposComprobanteTable() As DataTable
        Return m_Book.Rows("")
    End Function

    ''' <summary>
    ''' Adds the payroll receipt type (Clave "R") when the book lacks it.
    ''' </summary>
    Public Sub VerifyReciboNEtCFDTypes()
        AddType("R", NominaDescription, 0)
    End Sub

    Friend Sub AddType(ByVal Clave As String, ByVal Descripcion As String, ByVal Tipo As TipoOperacion)
        If GetTipoComprobanteByClave(Clave) IsNot Nothing Then Exit Sub
        m_Book.Save(m_Book.Values(New With {.Clave = Clave, .TypeDescription = Descripcion, .TipoOperacion = CInt(Tipo)}), 0)
    End Sub

    Private Function Find(ByVal Condition As String, ByVal ParamArray Args() As Object) As List(Of CLS_TipoComprobanteInfo)
        Return (From r As DataRow In m_Book.Rows(Condition, Args).Rows
                Let info = CLS_DalvatixBook.ToEntity(Of CLS_TipoComprobanteInfo)(r)
                Select SetDescripcion(info, r)).ToList()
    End Function

    Private Shared Function SetDescripcion(ByVal Info As CLS_TipoComprobanteInfo, ByVal Row As DataRow) As CLS_TipoComprobanteInfo
        Info.Descripcion = Row("TypeDescription").ToString()
        Return Info
    End Function

End Class

''' <summary>
''' The voucher types as ReciboNET installs them: the same book, with its default types.
''' </summary>
Public Class CLS_TipoOperacionBAL
    Inherits CLS_TipoComprobanteBAL

    ''' <summary>
    ''' Adds the invoice (F), credit note (NC) and payment (P) types when the book lacks them.
    ''' </summary>
    Public Sub VerifyDefaultCFDTypes()
        AddType("F", "FACTURA", 0)
        AddType("NC", "NOTA DE CREDITO", 0)
        AddType("P", "PAGOS", TipoOperacion.Pagos)
    End Sub

End Class

Namespace BusinessLayer

    ''' <summary>
    ''' The voucher types under the business layer's name (one class: CLS_TipoComprobanteBAL).
    ''' </summary>
    Public Class CLS_TipoComprobanteBAL
        Inherits Global.LORVAVEX.MINETRA.Satelites.Dalvatix.CLS_TipoComprobanteBAL
    End Class

End Namespace
