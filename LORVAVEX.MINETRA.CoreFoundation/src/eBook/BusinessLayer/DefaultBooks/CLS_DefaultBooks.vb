Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.DefaultBooks

    ''' <summary>
    ''' The suppliers (book eSupplier, table eSupplier).
    ''' </summary>
    Public Class CLS_SupplierBAL

        Private ReadOnly m_Book As New CLS_InternalBook("eSupplier", "Proveedores", "RFC", "NombreComercial", "RazonSocial", "Email", "CveCtaContable", "Observaciones:MEMO")

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        Public Function Save(ByVal Info As CLS_SupplierInfo) As Integer
            Info.Id = m_Book.Save(Info, Info.Id)
            Return Info.Id
        End Function

        Public Function GetSuppliers() As List(Of CLS_SupplierInfo)
            Return m_Book.Find(Of CLS_SupplierInfo)("")
        End Function

        Public Sub UpdateObservacion(ByVal Id As Integer, ByVal Observacion As String)
            m_Book.Save(New With {.Observaciones = Observacion}, Id)
        End Sub

        ''' <summary>
        ''' The integrator of the supplier book (key "Integrador-eSupplier"), created when missing.
        ''' </summary>
        Public Function GetOrCreateDefaultIntegrador() As CLS_IntegradorConfigInfo
            Dim integradores As New CLS_IntegradorConfigBAL
            Return integradores.GetEntityObject(integradores.GetOrCreate("Integrador-eSupplier", m_Book.Book().Id))
        End Function

        ''' <summary>
        ''' The supplier book as a module declares it (the inventory and purchasing modules list it among
        ''' their books).
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The clients (book eClient, table eClient).
    ''' </summary>
    Public Class Client

        Private Shared ReadOnly Book As New CLS_InternalBook("eClient", "Clientes", "RFC", "RazonSocial", "NombreComercial", "Email", "CveCtaContable", "Observaciones:MEMO")

        Public Function GetClientsBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

        Public Function GetClients() As List(Of CLS_ClientInfo)
            Return Book.Find(Of CLS_ClientInfo)("")
        End Function

        ''' <summary>
        ''' The client with that RFC, Nothing when there is none.
        ''' </summary>
        Public Function GetClient(ByVal Rfc As String) As CLS_ClientInfo
            Return Book.Find(Of CLS_ClientInfo)("RFC = @Rfc", "@Rfc", Rfc).FirstOrDefault()
        End Function

        Public Sub UpdateObservacion(ByVal Id As Integer, ByVal Observacion As String)
            Book.Save(New With {.Observaciones = Observacion}, Id)
        End Sub

    End Class

    ''' <summary>
    ''' The contacts of the clients who use the kiosk (book eEndUser, table eEndUser).
    ''' </summary>
    Public Class EndUser

        Private Shared ReadOnly Book As New CLS_InternalBook("eEndUser", "Contactos", "Name", "UserName", "Password", "EMAIL", "ClientId:NUMERO")

        Public Function GetEndUserBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The articles (book eProduct, table eProduct) with the fields the modules place on their views.
    ''' </summary>
    Public Class CLS_ProductBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("eProduct", "Catálogo de artículos", "Clave", "Descripcion", "DescripcionLarga:MEMO", "IdCategoria",
            "ValorUnitario:NUMERO", "Impuesto:NUMERO", "IEPS:NUMERO", "Impuestos", "Impuestos_multid", "IdMoneda", "CodigoProducto", "Medida", "Empaque",
            "CveCtaContable", "Agrupacion1", "Agrupacion2", "CanEmp:NUMERO", "CanUM:NUMERO", "CantidadMinima:NUMERO", "CantidadMaxima:NUMERO",
            "PrecioDeVenta2:NUMERO", "PrecioDeVenta3:NUMERO", "PrecioDeVenta4:NUMERO", "PrecioMinimo:NUMERO", "PrecioMaximo:NUMERO", "Peso:NUMERO",
            "Exis_TeorC:NUMERO", "Exis_TeorU:NUMERO", "Ult_Prec:NUMERO", "fha_ent:FECHA", "Ult_Prsa:NUMERO", "fhaSal:FECHA",
            "ClaveProdServ", "ClaveUnidad", "DescripcionSAT", "UnidadSAT")

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The currencies (book eCurrency): the code, its name and its exchange rate.
    ''' </summary>
    Public Class CLS_Currency

        Private Shared ReadOnly Book As New CLS_InternalBook("eCurrency", "Monedas", "Clave", "Descripcion", "TipoCambio:NUMERO")

        ''' <summary>
        ''' Adds the peso and the dollar when the book holds no currency.
        ''' </summary>
        Public Shared Sub VerifyData()
            If Book.Rows("").Rows.Count > 0 Then Exit Sub
            Book.Save(New With {.Clave = "MXN", .Descripcion = "Peso Mexicano", .TipoCambio = 1}, 0)
            Book.Save(New With {.Clave = "USD", .Descripcion = "Dólar americano", .TipoCambio = 1}, 0)
        End Sub

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

    End Class

End Namespace

Namespace eBook.BusinessLayer.Dalvatix

    ''' <summary>
    ''' The accounts payments are received in (book eCuentaPago).
    ''' </summary>
    Public Class CLS_CuentaPagoBAL

        Private Shared ReadOnly Book As New CLS_InternalBook("eCuentaPago", "Cuentas de pago", "Banco", "RfcBanco", "Cuenta", "Descripcion")

        ''' <summary>
        ''' The accounts stored (creating the book when missing).
        ''' </summary>
        Public Function GetDefaultData() As DataTable
            Return Book.Rows("")
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

    End Class

End Namespace

Namespace eBook.BusinessLayer.Tipos

    Public Enum TipoOperacion
        Pagos = 5
    End Enum

End Namespace

Namespace eBook

    ''' <summary>
    ''' The variables of the running session.
    ''' </summary>
    Public Class CLS_SESS_VARS

        ''' <summary>
        ''' The id of this session: the program's process id.
        ''' </summary>
        Public Function getSessionId() As Integer
            Return System.Diagnostics.Process.GetCurrentProcess().Id
        End Function

    End Class

End Namespace
