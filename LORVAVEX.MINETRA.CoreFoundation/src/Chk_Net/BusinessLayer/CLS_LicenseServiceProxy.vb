Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' Asks the maker's licence web service. The client for it is the program's own SOAP client
    ''' (007's mx.com.minetra.www.Service, whose address is the program's setting), which this
    ''' library cannot name: the program hands in ServiceFactory at start and the operations are
    ''' called late-bound. Refusals and failures of the service reach the caller as exceptions.
    ''' </summary>
    Public Class CLS_LicenseServiceProxy

        ''' <summary>
        ''' Makes a client of the licence service; set by the program at start.
        ''' </summary>
        Public Shared Property ServiceFactory As Func(Of Object)

        Private _client As Object

        ''' <summary>
        ''' Makes this proxy's client; throws when the program handed in none.
        ''' </summary>
        Public Sub LicenseServiceActive()
            If ServiceFactory Is Nothing Then Throw New Exception("CLS_LicenseServiceProxy.LicenseServiceActive: el programa no entregó el cliente del servicio de licencias")
            _client = ServiceFactory.Invoke()
        End Sub

        Private ReadOnly Property Client As Object
            Get
                If _client Is Nothing Then LicenseServiceActive()
                Return _client
            End Get
        End Property

        ''' <summary>
        ''' The service's answer about the expiration of the licence with this serial key.
        ''' </summary>
        Public Function VerifyLicenseExpiration(ByVal serialKey As String) As String
            Return Client.VerifyLicenseExpiration(serialKey)
        End Function

        ''' <summary>
        ''' The project with this id, or Nothing when the service knows none.
        ''' </summary>
        Public Function GetProject(ByVal projectId As Integer) As CLS_ProjectInfo
            Dim answer As Object = Client.GetProject(projectId)
            If answer Is Nothing Then Return Nothing
            Return New CLS_ProjectInfo With {.Id = answer.Id, .ProjectName = answer.ProjectName, .Server = answer.Server,
                                             .DbSystem = answer.DbSystem, .Username = answer.Username, .Password = answer.Password}
        End Function

        ''' <summary>
        ''' The SAT lists (blacklists) on which the RFC appears.
        ''' </summary>
        Public Function ListasRFC(ByVal rfc As String) As String()
            Return Client.ListasRFC(rfc)
        End Function

    End Class

End Namespace
