Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace mx.com.minetra.www

    ' The types that Service.vb, the licence-service client, names beside its own class (what a
    ' generated proxy file holds), written from its uses: the SOAP header, the data classes of its
    ' operations (with the members that CoreFoundation's CLS_LicenseServiceProxy reads), and one
    ' Completed event handler and arguments per operation. The arguments carry the completion
    ' state only: nothing reads an Async result.

    ''' <summary>
    ''' SOAP header of the calls (the AuthSoapHdValue property of Service).
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/"), XmlRoot([Namespace]:="http://tempuri.org/", IsNullable:=False)>
    Public Class AuthSoapHd
        Inherits SoapHeader
    End Class

    ''' <summary>
    ''' A project of the licence, as GetProject answers it.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_ProjectInfo
        ''' <summary>
        ''' XmlSerializer fills each public property from the element of the same name. An Id
        ''' element that is absent leaves 0, and an absent string element leaves Nothing.
        ''' </summary>
        Public Property Id As Integer
        Public Property ProjectName As String
        ''' <summary>
        ''' Server, DbSystem, Username and Password arrive as separate values; this class joins
        ''' nothing and checks nothing.
        ''' </summary>
        Public Property Server As String
        Public Property DbSystem As String
        Public Property Username As String
        Public Property Password As String
    End Class

    ''' <summary>
    ''' This class has no members. XmlSerializer still creates an instance from the answer, skips
    ''' every child element it cannot map, and the caller gets an object with no data.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_ClientInfo
    End Class

    ''' <summary>
    ''' Also empty, so a licence answer deserialises to a bare instance; the implicit public
    ''' parameterless constructor is what XmlSerializer needs to build it.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_LicenseInfo
    End Class

    ''' <summary>
    ''' XmlType puts this type's XML name in the tempuri.org namespace, the same one used by every
    ''' data class here and by the SOAP header.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_ServerInfo
    End Class

    ''' <summary>
    ''' Another memberless type; adding properties makes XmlSerializer map elements of those names,
    ''' which are now ignored.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_SatelliteSerialKeyInfo
    End Class

    ''' <summary>
    ''' Empty like its neighbours, so whatever an answer carries for it is read past rather than
    ''' kept.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_SatelliteInfo
    End Class

    ''' <summary>
    ''' The last of the data classes and likewise empty, so every child element of it in an answer
    ''' is skipped.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/")>
    Public Class CLS_FoliosControlInfo
    End Class

    ''' <summary>
    ''' Shape every handler of HelloWorld's Completed event must have; a method with the same
    ''' parameters can be attached with AddHandler and AddressOf.
    ''' </summary>
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    ''' <summary>
    ''' Inherits Error, Cancelled and UserState from AsyncCompletedEventArgs and adds nothing of its
    ''' own.
    ''' </summary>
    Public Class HelloWorldCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Friend, so only this assembly can build these arguments; exception, cancelled and
        ''' userState go to AsyncCompletedEventArgs in that order.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Handler type for GetLicenseOwner's completion; check e.Error first, since an exception given
    ''' to the constructor comes back through it.
    ''' </summary>
    Public Delegate Sub GetLicenseOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseOwnerCompletedEventArgs)

    Public Class GetLicenseOwnerCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Example: New GetLicenseOwnerCompletedEventArgs(Nothing, ex, False, Nothing) gives Error
        ''' ex, Cancelled False and UserState Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' CreateProject completes through this handler; e.UserState returns the object the constructor
    ''' got, which lets a handler tell two pending calls apart.
    ''' </summary>
    Public Delegate Sub CreateProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CreateProjectCompletedEventArgs)

    Public Class CreateProjectCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' UpdateProjectVersion's handler type; when cancelled is True, e.Cancelled reads True whatever
    ''' exception was given.
    ''' </summary>
    Public Delegate Sub UpdateProjectVersionCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProjectVersionCompletedEventArgs)

    Public Class UpdateProjectVersionCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetProjects' handler type; like its neighbours, it takes sender As Object first, the usual
    ''' .NET event shape.
    ''' </summary>
    Public Delegate Sub GetProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsCompletedEventArgs)

    Public Class GetProjectsCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' In Visual Basic, MyBase.New must be the constructor's first statement, so the base state
        ''' is set before anything else runs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Completion signature for GetLicense; it is a distinct delegate type, so its event accepts
    ''' only this type or a method matching it.
    ''' </summary>
    Public Delegate Sub GetLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseCompletedEventArgs)

    Public Class GetLicenseCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' CanCreateNewProject's handler type; because AsyncCompletedEventArgs derives from EventArgs,
    ''' a method typed for EventArgs can also be attached through delegate relaxation.
    ''' </summary>
    Public Delegate Sub CanCreateNewProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CanCreateNewProjectCompletedEventArgs)

    Public Class CanCreateNewProjectCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Example: (Nothing, Nothing, False, Nothing) gives Error Nothing and Cancelled False, the
        ''' state of a call that ended normally.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' VerifyLicenseExpiration's completion signature, the same two-parameter shape as every
    ''' delegate in this file.
    ''' </summary>
    Public Delegate Sub VerifyLicenseExpirationCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyLicenseExpirationCompletedEventArgs)

    Public Class VerifyLicenseExpirationCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SaveSecurityInfo's handler type; e.Error is Nothing whenever the constructor got no
    ''' exception.
    ''' </summary>
    Public Delegate Sub SaveSecurityInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveSecurityInfoCompletedEventArgs)

    Public Class SaveSecurityInfoCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Example: (Nothing, Nothing, True, Nothing) gives Cancelled True while Error stays
        ''' Nothing.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' RecoverSecurityCode's handler type; the sender parameter is typed Object, so it must be cast
    ''' before use.
    ''' </summary>
    Public Delegate Sub RecoverSecurityCodeCompletedEventHandler(ByVal sender As Object, ByVal e As RecoverSecurityCodeCompletedEventArgs)

    Public Class RecoverSecurityCodeCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetMinetraConnectionInfo's handler type, shaped like the rest: the sender, then these
    ''' arguments.
    ''' </summary>
    Public Delegate Sub GetMinetraConnectionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetMinetraConnectionInfoCompletedEventArgs)

    Public Class GetMinetraConnectionInfoCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Example: (Nothing, Nothing, False, "k") gives UserState "k", with Error Nothing and
        ''' Cancelled False.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetDatabaseUse's handler type; handlers receive e typed as this class, so no cast is needed
    ''' to reach its three inherited properties.
    ''' </summary>
    Public Delegate Sub GetDatabaseUseCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatabaseUseCompletedEventArgs)

    Public Class GetDatabaseUseCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' DeleteProject's handler type; e.Cancelled and e.Error are set once in the constructor and
    ''' are read-only afterwards.
    ''' </summary>
    Public Delegate Sub DeleteProjectCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProjectCompletedEventArgs)

    Public Class DeleteProjectCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetProject's handler type, kept apart from GetProjectByCode's below although both share one
    ''' shape.
    ''' </summary>
    Public Delegate Sub GetProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectCompletedEventArgs)

    Public Class GetProjectCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetProjectByCode's handler type, a separate type from GetProject's so that each event
    ''' accepts only its own handlers.
    ''' </summary>
    Public Delegate Sub GetProjectByCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectByCodeCompletedEventArgs)

    Public Class GetProjectByCodeCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' LoadBlacklist's handler type; one delegate, one arguments class and one Friend constructor
    ''' make up the pattern repeated for each operation in this file.
    ''' </summary>
    Public Delegate Sub LoadBlacklistCompletedEventHandler(ByVal sender As Object, ByVal e As LoadBlacklistCompletedEventArgs)

    Public Class LoadBlacklistCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' ExistsRFC's handler type; handlers attached to one event run in the order they were added,
    ''' each with the same e.
    ''' </summary>
    Public Delegate Sub ExistsRFCCompletedEventHandler(ByVal sender As Object, ByVal e As ExistsRFCCompletedEventArgs)

    Public Class ExistsRFCCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' ListasRFC's handler type; a handler that throws stops the handlers added after it from
    ''' running.
    ''' </summary>
    Public Delegate Sub ListasRFCCompletedEventHandler(ByVal sender As Object, ByVal e As ListasRFCCompletedEventArgs)

    Public Class ListasRFCCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' CreateDemoLicense's handler type; its arguments class can be inherited, being neither
    ''' NotInheritable nor MustInherit.
    ''' </summary>
    Public Delegate Sub CreateDemoLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As CreateDemoLicenseCompletedEventArgs)

    Public Class CreateDemoLicenseCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Example: (Nothing, ex, True, Nothing) gives both Error ex and Cancelled True, because
        ''' the base keeps the two apart.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetSatelliteSerialKey's handler type; e.Error lets a handler tell a call that raised an
    ''' exception from one that ended normally.
    ''' </summary>
    Public Delegate Sub GetSatelliteSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetSatelliteSerialKeyCompletedEventArgs)

    Public Class GetSatelliteSerialKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' RegisterSatellite's handler type; it is paired with UnregisterSatellite's below, with the
    ''' same shape but as a distinct type.
    ''' </summary>
    Public Delegate Sub RegisterSatelliteCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterSatelliteCompletedEventArgs)

    Public Class RegisterSatelliteCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' UnregisterSatellite's handler type; attach it with AddHandler and detach it with
    ''' RemoveHandler using the same delegate.
    ''' </summary>
    Public Delegate Sub UnregisterSatelliteCompletedEventHandler(ByVal sender As Object, ByVal e As UnregisterSatelliteCompletedEventArgs)

    Public Class UnregisterSatelliteCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SatelliteSerialIsValidForRegister's handler type; its name is the operation's name plus
    ''' CompletedEventHandler, as for each delegate here.
    ''' </summary>
    Public Delegate Sub SatelliteSerialIsValidForRegisterCompletedEventHandler(ByVal sender As Object, ByVal e As SatelliteSerialIsValidForRegisterCompletedEventArgs)

    Public Class SatelliteSerialIsValidForRegisterCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' RegisterSatelliteSerialKey's handler type; its arguments class is named the same way, as the
    ''' operation's name plus CompletedEventArgs.
    ''' </summary>
    Public Delegate Sub RegisterSatelliteSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterSatelliteSerialKeyCompletedEventArgs)

    Public Class RegisterSatelliteSerialKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetProjectSerialKey's handler type; a userState of Nothing passed to the constructor comes
    ''' back as an e.UserState of Nothing.
    ''' </summary>
    Public Delegate Sub GetProjectSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectSerialKeyCompletedEventArgs)

    Public Class GetProjectSerialKeyCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetTrainingSatellites' handler type, with the usual sender and arguments pair.
    ''' </summary>
    Public Delegate Sub GetTrainingSatellitesCompletedEventHandler(ByVal sender As Object, ByVal e As GetTrainingSatellitesCompletedEventArgs)

    Public Class GetTrainingSatellitesCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' CreateTrainingProject's handler type, shaped like that of its training neighbour,
    ''' GetTrainingSatellites.
    ''' </summary>
    Public Delegate Sub CreateTrainingProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CreateTrainingProjectCompletedEventArgs)

    Public Class CreateTrainingProjectCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetObtenerVersion's handler type, the first of the three version and download operations
    ''' just below.
    ''' </summary>
    Public Delegate Sub GetObtenerVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetObtenerVersionCompletedEventArgs)

    Public Class GetObtenerVersionCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetVersionByLicenseAndProject's handler type; its event takes only this delegate type or a
    ''' method matched to it.
    ''' </summary>
    Public Delegate Sub GetVersionByLicenseAndProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionByLicenseAndProjectCompletedEventArgs)

    Public Class GetVersionByLicenseAndProjectCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetObtenerUrlDescarga's handler type; e.Error holds any exception given to the constructor,
    ''' and Nothing otherwise.
    ''' </summary>
    Public Delegate Sub GetObtenerUrlDescargaCompletedEventHandler(ByVal sender As Object, ByVal e As GetObtenerUrlDescargaCompletedEventArgs)

    Public Class GetObtenerUrlDescargaCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetFoliosLicense's handler type; together with SetFoliosLicense and GetFoliosDescargados
    ''' below, it makes up the group of folio operations.
    ''' </summary>
    Public Delegate Sub GetFoliosLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetFoliosLicenseCompletedEventArgs)

    Public Class GetFoliosLicenseCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SetFoliosLicense's handler type; the set and get folio operations keep separate delegates,
    ''' so a delegate object of one type cannot be attached to the other's event.
    ''' </summary>
    Public Delegate Sub SetFoliosLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As SetFoliosLicenseCompletedEventArgs)

    Public Class SetFoliosLicenseCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetFoliosDescargados' handler type, with the same sender and arguments pair.
    ''' </summary>
    Public Delegate Sub GetFoliosDescargadosCompletedEventHandler(ByVal sender As Object, ByVal e As GetFoliosDescargadosCompletedEventArgs)

    Public Class GetFoliosDescargadosCompletedEventArgs
        Inherits AsyncCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SaveInfoCambioCFDI33's handler type, the last operation here; a new operation would add one
    ''' more delegate, arguments class and Friend constructor of this shape.
    ''' </summary>
    Public Delegate Sub SaveInfoCambioCFDI33CompletedEventHandler(ByVal sender As Object, ByVal e As SaveInfoCambioCFDI33CompletedEventArgs)

    Public Class SaveInfoCambioCFDI33CompletedEventArgs
        Inherits AsyncCompletedEventArgs

        ''' <summary>
        ''' Example: (Nothing, ex, False, state) gives Error ex and UserState state, with Cancelled
        ''' False.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
        End Sub
    End Class

End Namespace
