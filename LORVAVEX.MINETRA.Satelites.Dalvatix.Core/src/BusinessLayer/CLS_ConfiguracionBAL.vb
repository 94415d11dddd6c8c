Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Dalvatix
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The general configuration (book eFact_GeneralConfig, one document): the CFD version issued.
    ''' </summary>
    Public Class CLS_GeneralConfigBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_GeneralConfig", "Configuración general", "CFDVersion:NUMERO")

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The configuration; Nothing when none is stored.
        ''' </summary>
        Public Function LoadGeneralConfiguracion() As CLS_GeneralConfigInfo
            Return m_Book.Find(Of CLS_GeneralConfigInfo)("").FirstOrDefault()
        End Function

    End Class

    ''' <summary>
    ''' The concentrator the invoices are sent to (book ConcentradorCfg, one document). Its user is kept
    ''' in the field NombreUsuario: a header table's own column USUARIO holds who saved the document.
    ''' </summary>
    Public Class CLS_ConcentradorBAL

        Private Const UserField As String = "NombreUsuario"

        Private Shared Function Book() As CLS_DalvatixBook
            Return New CLS_DalvatixBook("ConcentradorCfg", "Configuración del concentrador", "Url", UserField, "Password", "Activo:LOGICO")
        End Function

        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book().GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The configuration; Nothing when none is stored.
        ''' </summary>
        Public Function LoadGeneralConfiguracion() As CLS_ConcentradorInfo
            Dim row As DataRow = Book().Rows("").Rows.Cast(Of DataRow)().FirstOrDefault()
            If row Is Nothing Then Return Nothing
            Dim info As CLS_ConcentradorInfo = CLS_DalvatixBook.ToEntity(Of CLS_ConcentradorInfo)(row)
            info.Usuario = Convert.ToString(row(UserField))
            Return info
        End Function

    End Class

    Public Class CLS_ConcentradorInfo
        Public Property Id As Integer
        Public Property Url As String = ""
        Public Property Usuario As String = ""
        Public Property Password As String = ""
        Public Property Activo As Boolean
    End Class

    ''' <summary>
    ''' The daily closings (book eFact_CierreDiario): the day each closing covered.
    ''' </summary>
    Public Class CLS_CIerreDiarioBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_CierreDiario", "Cierres diarios", "FechaCierre:FECHA")

        ''' <summary>
        ''' The day of the last closing; Date.MinValue when there was none.
        ''' </summary>
        Public Function ObtenFechaDelDia() As Date
            Dim last As Object = CLS_Sql.Scalar(Nothing, String.Format("SELECT MAX(FechaCierre) FROM [{0}]", m_Book.Book().HeaderTableName))
            Return If(last Is Nothing OrElse IsDBNull(last), Date.MinValue, CDate(last))
        End Function

    End Class

    ''' <summary>
    ''' The warehouse each series' invoices leave stock from (book eFact_Almacen) and, in that
    ''' warehouse's database, its documents (book INV_DocumentoGeneral) and articles (eProduct).
    ''' </summary>
    Public Class CLS_AlmacenaBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Almacen", "Almacén", "SerieFactura", "IDAlmacen", "Departamento", "Documento")

        ''' <summary>
        ''' The first warehouse configuration; Nothing when there is none.
        ''' </summary>
        Public Function GetAlmacenInfo() As CLS_AlmacenInfo
            Return GetAlmacenInfo("")
        End Function

        ''' <summary>
        ''' The first warehouse configuration that meets the condition (SQL on its fields).
        ''' </summary>
        Public Function GetAlmacenInfo(ByVal Filter As String) As CLS_AlmacenInfo
            Return m_Book.Find(Of CLS_AlmacenInfo)(Filter).FirstOrDefault()
        End Function

        ''' <summary>
        ''' True when the warehouse database (ConnBook) holds a document meeting the condition.
        ''' </summary>
        Public Function IsFacturaProcesada(ByVal Filter As String, ByVal ConnBook As String) As Boolean
            Dim table As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("INV_DocumentoGeneral", ConnBook)
            If table = "" Then Return False
            Return CInt(CLS_Sql.Scalar(ConnBook, String.Format("SELECT COUNT(*) FROM [{0}] WHERE NUM_DOC > 0 AND ({1})", table, Filter))) > 0
        End Function

        ''' <summary>
        ''' The stock of the articles meeting the condition in the warehouse database (ConnBook), by
        ''' position: stock, "S" (stock is kept), IVA %, IEPS %.
        ''' </summary>
        Public Function GetExistenciaArticulo(ByVal Filter As String, ByVal ConnBook As String) As DataTable
            Dim table As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName("eProduct", ConnBook)
            If table = "" Then Return Nothing
            Return CLS_Sql.Table(ConnBook, String.Format("SELECT Exis_TeorU, 'S' AS Inventariable, Impuesto, IEPS FROM [{0}] WHERE NUM_DOC > 0 AND ({1})", table, Filter))
        End Function

    End Class

    Public Class CLS_AlmacenInfo
        Public Property Id As Integer
        Public Property SerieFactura As String = ""
        Public Property IDAlmacen As String = ""
        Public Property Departamento As String = ""
        Public Property Documento As String = ""
    End Class

    ''' <summary>
    ''' The users' permissions over the invoicing screens (book eFact_Permisos: user, permission
    ''' number, allowed). The user is kept in the field NombreUsuario: a header table's own column
    ''' USUARIO holds who saved the document.
    ''' </summary>
    Public Class CLS_PermissionBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Permisos", "Permisos de usuario", "NombreUsuario", "Permiso:NUMERO", "Permitido:LOGICO")

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The signed-in user's permissions; Nothing (everything allowed) when none is set for the user.
        ''' </summary>
        Public Function GetUserPermissionsOverDalvatix() As LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
            Dim user As LORVAVEX.PROCNASA.Classes.CLS_USUARIO = LORVAVEX.PROCNASA.GLOBAL.gUsuario
            If user Is Nothing Then Return Nothing
            Dim rows As DataTable = m_Book.Rows("NombreUsuario = @User", "@User", If(user.Login, ""))
            If rows.Rows.Count = 0 Then Return Nothing
            Dim result As New LORVAVEX.PROCNASA.Classes.CLS_PERMISOS
            For Each r As DataRow In rows.Rows
                result(CInt(r("Permiso"))) = Not IsDBNull(r("Permitido")) AndAlso CBool(r("Permitido"))
            Next
            Return result
        End Function

    End Class

    ''' <summary>
    ''' The stamping provider (PAC) settings (book eFact_ConfiguracionPac, one document).
    ''' </summary>
    Public Class CLS_ConfiguracionPacBAL

        Private Shared Function Book() As CLS_DalvatixBook
            Return New CLS_DalvatixBook("eFact_ConfiguracionPac", "Configuración del PAC", "Url", "Usuario", "Password", "Activo:LOGICO")
        End Function

        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book().GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Stores the settings' document, inactive and empty, when there is none.
        ''' </summary>
        Public Shared Sub DefaultValue()
            Dim b As CLS_DalvatixBook = Book()
            If b.Rows("").Rows.Count = 0 Then b.Save(b.Values(New With {.Url = "", .Usuario = "", .Password = "", .Activo = False}), 0)
        End Sub

    End Class

    ''' <summary>
    ''' The addresses each customer's vouchers are also mailed to (book eFact_EmailRuler).
    ''' </summary>
    Public Class CLS_EmailRulerBAL

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return New CLS_DalvatixBook("eFact_EmailRuler", "Reglas de correo", "Rfc", "Email", "OperationType:NUMERO").GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The folios used against those bought (book eFact_FoliosControl).
    ''' </summary>
    Public Class CLS_FoliosControlBAL

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return New CLS_DalvatixBook("eFact_FoliosControl", "Control de folios", "Fecha:FECHA", "FoliosAsignados:NUMERO", "FoliosUsados:NUMERO").GetBookStructure(AssemblyName)
        End Function

    End Class

    ''' <summary>
    ''' The projects a warehouse belongs to (named only by the stock-exit screen).
    ''' </summary>
    Public Class CLS_ProyectosBAL
    End Class

    Public Class CLS_ProyectosInfo
    End Class

    ''' <summary>
    ''' How the interface files are read (book eFact_ConfiguracionInterfase, one document); with Recepcion,
    ''' the same for the interface that receives vouchers (book eFact_ConfiguracionInterfaseRecepcion).
    ''' </summary>
    Public Class CLS_ConfiguracionBAL

        Private ReadOnly m_Book As CLS_DalvatixBook

        Public Sub New(Optional ByVal Recepcion As Boolean = False)
            m_Book = If(Recepcion, New CLS_DalvatixBook("eFact_ConfiguracionInterfaseRecepcion", "Configuración de la interfase de recepción", "InterfaseType:NUMERO"),
                        New CLS_DalvatixBook("eFact_ConfiguracionInterfase", "Configuración de interfases", "InterfaseType:NUMERO"))
        End Sub

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The configuration; the default one (single company) when none is stored.
        ''' </summary>
        Public Function LoadConfiguracionInterfase() As CLS_ConfiguracionInfo
            Return If(m_Book.Find(Of CLS_ConfiguracionInfo)("").FirstOrDefault(), New CLS_ConfiguracionInfo)
        End Function

    End Class

    Public Class CLS_ConfiguracionInfo

        ''' <summary>
        ''' Whether the files carry the issuer's RFC (several companies) or are the company's own.
        ''' </summary>
        Public Enum eInterfaseType
            UnaEmpresa = 0
            MultiEmpresa = 1
        End Enum

        Public Property Id As Integer
        Public Property InterfaseType As eInterfaseType

    End Class

End Namespace
