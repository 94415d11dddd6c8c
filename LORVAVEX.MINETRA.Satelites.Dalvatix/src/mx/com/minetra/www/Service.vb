Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace mx.com.minetra.www
    
    ''' <summary>
    ''' SOAP client for the licensing service. The binding name ServiceSoap and the namespace must
    ''' match the service description, or requests will not be recognized. Each operation has a
    ''' blocking method plus two Async overloads and a Completed event. Completion runs through the
    ''' synchronization context that was current when the Async method was called, so in Windows
    ''' Forms the event is raised on the UI thread if the call started there.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Holds the header sent with the calls below. Every web method's SoapHeader attribute
        ''' names the AuthSoapHdValue property, so that name ties this field to the requests. Set it
        ''' before starting a call.
        ''' </summary>
        Private authSoapHdValueField As AuthSoapHd
        
        ''' <summary>
        ''' One callback per operation, created on the first Async call and reused after that, so
        ''' repeated calls do not allocate a new delegate each time.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion callback for GetLicenseOwner. It stays Nothing until the first
        ''' asynchronous GetLicenseOwner call, and after that every GetLicenseOwnerAsync call passes
        ''' the same delegate to InvokeAsync.
        ''' </summary>
        Private GetLicenseOwnerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CreateProject. CreateProjectAsync assigns it on first use, pointing at
        ''' OnCreateProjectOperationCompleted.
        ''' </summary>
        Private CreateProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for UpdateProjectVersion. It is created on the first asynchronous call and
        ''' shared by every later one.
        ''' </summary>
        Private UpdateProjectVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProjects. It is set lazily by GetProjectsAsync and routes completions to
        ''' OnGetProjectsOperationCompleted.
        ''' </summary>
        Private GetProjectsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetLicense. It stays Nothing until GetLicenseAsync first runs.
        ''' </summary>
        Private GetLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CanCreateNewProject. It is created once and reused for each asynchronous
        ''' call of that operation.
        ''' </summary>
        Private CanCreateNewProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for VerifyLicenseExpiration. It is assigned by the first
        ''' VerifyLicenseExpirationAsync call.
        ''' </summary>
        Private VerifyLicenseExpirationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for SaveSecurityInfo. It leads to OnSaveSecurityInfoOperationCompleted, which
        ''' raises SaveSecurityInfoCompleted.
        ''' </summary>
        Private SaveSecurityInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for RecoverSecurityCode. It is set on the first asynchronous call and never
        ''' cleared.
        ''' </summary>
        Private RecoverSecurityCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetMinetraConnectionInfo. It is created lazily and reused.
        ''' </summary>
        Private GetMinetraConnectionInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetDatabaseUse. GetDatabaseUseAsync assigns it if it is still Nothing.
        ''' </summary>
        Private GetDatabaseUseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for DeleteProject. It is assigned once and then reused for each asynchronous
        ''' delete.
        ''' </summary>
        Private DeleteProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProject. It stays Nothing until GetProjectAsync is called.
        ''' </summary>
        Private GetProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProjectByCode. It is created on first use.
        ''' </summary>
        Private GetProjectByCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for LoadBlacklist. It is shared by every asynchronous LoadBlacklist call after
        ''' the first.
        ''' </summary>
        Private LoadBlacklistOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for ExistsRFC. It is assigned lazily by ExistsRFCAsync.
        ''' </summary>
        Private ExistsRFCOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for ListasRFC. It routes completions to OnListasRFCOperationCompleted.
        ''' </summary>
        Private ListasRFCOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CreateDemoLicense. It is created on the first asynchronous call.
        ''' </summary>
        Private CreateDemoLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetSatelliteSerialKey. It is set once and reused.
        ''' </summary>
        Private GetSatelliteSerialKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for RegisterSatellite. It is assigned by RegisterSatelliteAsync when still
        ''' Nothing.
        ''' </summary>
        Private RegisterSatelliteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for UnregisterSatellite. It is created lazily.
        ''' </summary>
        Private UnregisterSatelliteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for SatelliteSerialIsValidForRegister. It is set on first use and shared
        ''' afterwards.
        ''' </summary>
        Private SatelliteSerialIsValidForRegisterOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for RegisterSatelliteSerialKey. It is assigned once by its Async overload.
        ''' </summary>
        Private RegisterSatelliteSerialKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetProjectSerialKey. It stays Nothing until the first asynchronous call.
        ''' </summary>
        Private GetProjectSerialKeyOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetTrainingSatellites. It is created lazily and reused.
        ''' </summary>
        Private GetTrainingSatellitesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for CreateTrainingProject. It is assigned on first use.
        ''' </summary>
        Private CreateTrainingProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetObtenerVersion. It routes completions to
        ''' OnGetObtenerVersionOperationCompleted.
        ''' </summary>
        Private GetObtenerVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetVersionByLicenseAndProject. It is set once by its Async overload.
        ''' </summary>
        Private GetVersionByLicenseAndProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetObtenerUrlDescarga. It is created on the first asynchronous call.
        ''' </summary>
        Private GetObtenerUrlDescargaOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetFoliosLicense. It is assigned lazily and reused.
        ''' </summary>
        Private GetFoliosLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for SetFoliosLicense. It stays Nothing until SetFoliosLicenseAsync first runs.
        ''' </summary>
        Private SetFoliosLicenseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for GetFoliosDescargados. It is set once and shared by later calls.
        ''' </summary>
        Private GetFoliosDescargadosOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for SaveInfoCambioCFDI33. It is assigned on the first asynchronous call.
        ''' </summary>
        Private SaveInfoCambioCFDI33OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when UseDefaultCredentials came from a caller, or when the service was not local at
        ''' construction. False only when the constructor switched the credentials on for a local
        ''' service, and only in that case may the Url setter switch them off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds a client whose address and credential mode come from the stored setting. The flag
        ''' set below decides whether later Url assignments may switch UseDefaultCredentials off
        ''' again.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The address is read from application settings when the instance is built. A settings
            ' change after that needs an explicit Url assignment to take effect on an existing
            ' instance.
            Me.Url = My.MySettings.Default.eFacturas_mx_com_minetra_www_Service
            ' Example: a setting that points at localhost on port 8080 turns on the process's
            ' default credentials here. A setting that points at a remote host leaves the base
            ' default untouched and only marks it as the caller's.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the overriding UseDefaultCredentials setter below, which marks
                ' the value as set by a caller. The next line must stay after it to clear that
                ' mark. Otherwise the Url setter could never switch these credentials off again.
                Me.UseDefaultCredentials = true
                ' Marks the credentials as a default chosen for a local service, not a caller's
                ' choice, so a later move to a remote address can undo it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting address the current credential setting is treated as
                ' the caller's own, so Url changes never alter it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' The string "AuthSoapHdValue" in each SoapHeader attribute binds to this property by
        ''' name. Renaming the property without changing those attributes breaks header sending for
        ''' every operation.
        ''' </summary>
        Public Property AuthSoapHdValue() As AuthSoapHd
            Get
                Return Me.authSoapHdValueField
            End Get
            Set
                ' The same object is read each time a request is built, so one assignment covers
                ' every later call until the property is replaced.
                Me.authSoapHdValueField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Declared Overloads rather than Overrides. The credential reset therefore runs only when
        ''' the instance is used through the Service type, and code holding it as a
        ''' SoapHttpClientProtocol reaches the base Url directly.
        ''' </summary>
        Public Overloads Property Url() As String
            Get
                ' Reads straight from the base class, so the getter has no side effects and does
                ' not touch the credential flag.
                Return MyBase.Url
            End Get
            Set
                ' Tests the current address before the new one is stored. Credentials that were
                ' switched on only because the service was local are dropped when moving from a
                ' local to a non-local address, and only if no caller has set them. Example: the
                ' instance is built for localhost on port 8080 and then pointed at a remote host,
                ' so UseDefaultCredentials becomes False. If the caller had assigned True in
                ' between, it stays True.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so useDefaultCredentialsSetExplicitly
                    ' stays False. Going through Me.UseDefaultCredentials would mark the value
                    ' explicit and stop later address changes from resetting it.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address takes effect for calls started after this point.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Url, this hides the base member instead of overriding it. An assignment made
        ''' through a base-typed reference does not set useDefaultCredentialsSetExplicitly.
        ''' </summary>
        Public Overloads Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is written first, and the flag is set whether or not the value
                ' changed.
                MyBase.UseDefaultCredentials = value
                ' Any assignment by a caller, even of the current value, pins the setting, so
                ' later Url changes leave it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only by OnHelloWorldOperationCompleted, after a HelloWorldAsync call succeeds,
        ''' fails or is cancelled. The blocking HelloWorld never raises it.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        ''' <summary>
        ''' Raised once per GetLicenseOwnerAsync call, from its completion handler. Blocking calls
        ''' report through their return value or an exception instead.
        ''' </summary>
        Public Event GetLicenseOwnerCompleted As GetLicenseOwnerCompletedEventHandler
        
        ''' <summary>
        ''' Signals the end of a CreateProjectAsync call. Handlers read the Integer result only
        ''' after checking Error and Cancelled.
        ''' </summary>
        Public Event CreateProjectCompleted As CreateProjectCompletedEventHandler
        
        ''' <summary>
        ''' Raised after each UpdateProjectVersionAsync call completes, on the context captured when
        ''' that call started.
        ''' </summary>
        Public Event UpdateProjectVersionCompleted As UpdateProjectVersionCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetProjectsAsync call ends. The project array travels inside the event
        ''' arguments.
        ''' </summary>
        Public Event GetProjectsCompleted As GetProjectsCompletedEventHandler
        
        ''' <summary>
        ''' Raised for each finished GetLicenseAsync call, including failed and cancelled ones.
        ''' </summary>
        Public Event GetLicenseCompleted As GetLicenseCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for CanCreateNewProjectAsync. It is never raised by the blocking
        ''' CanCreateNewProject.
        ''' </summary>
        Public Event CanCreateNewProjectCompleted As CanCreateNewProjectCompletedEventHandler
        
        ''' <summary>
        ''' Raised when VerifyLicenseExpirationAsync completes, carrying the string answer in its
        ''' arguments.
        ''' </summary>
        Public Event VerifyLicenseExpirationCompleted As VerifyLicenseExpirationCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for SaveSecurityInfoAsync. If no handler is attached, the outcome of
        ''' that call is lost.
        ''' </summary>
        Public Event SaveSecurityInfoCompleted As SaveSecurityInfoCompletedEventHandler
        
        ''' <summary>
        ''' Raised once for each RecoverSecurityCodeAsync call.
        ''' </summary>
        Public Event RecoverSecurityCodeCompleted As RecoverSecurityCodeCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for GetMinetraConnectionInfoAsync.
        ''' </summary>
        Public Event GetMinetraConnectionInfoCompleted As GetMinetraConnectionInfoCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetDatabaseUseAsync call finishes.
        ''' </summary>
        Public Event GetDatabaseUseCompleted As GetDatabaseUseCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for DeleteProjectAsync. Handlers should check Error before trusting the
        ''' Boolean.
        ''' </summary>
        Public Event DeleteProjectCompleted As DeleteProjectCompletedEventHandler
        
        ''' <summary>
        ''' Raised after each GetProjectAsync call.
        ''' </summary>
        Public Event GetProjectCompleted As GetProjectCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for GetProjectByCodeAsync.
        ''' </summary>
        Public Event GetProjectByCodeCompleted As GetProjectByCodeCompletedEventHandler
        
        ''' <summary>
        ''' Raised when LoadBlacklistAsync completes.
        ''' </summary>
        Public Event LoadBlacklistCompleted As LoadBlacklistCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for ExistsRFCAsync.
        ''' </summary>
        Public Event ExistsRFCCompleted As ExistsRFCCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a ListasRFCAsync call finishes, carrying the string array.
        ''' </summary>
        Public Event ListasRFCCompleted As ListasRFCCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for CreateDemoLicenseAsync.
        ''' </summary>
        Public Event CreateDemoLicenseCompleted As CreateDemoLicenseCompletedEventHandler
        
        ''' <summary>
        ''' Raised after each GetSatelliteSerialKeyAsync call.
        ''' </summary>
        Public Event GetSatelliteSerialKeyCompleted As GetSatelliteSerialKeyCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for RegisterSatelliteAsync. Its result is a Long.
        ''' </summary>
        Public Event RegisterSatelliteCompleted As RegisterSatelliteCompletedEventHandler
        
        ''' <summary>
        ''' Raised when UnregisterSatelliteAsync finishes.
        ''' </summary>
        Public Event UnregisterSatelliteCompleted As UnregisterSatelliteCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for SatelliteSerialIsValidForRegisterAsync.
        ''' </summary>
        Public Event SatelliteSerialIsValidForRegisterCompleted As SatelliteSerialIsValidForRegisterCompletedEventHandler
        
        ''' <summary>
        ''' Raised after each RegisterSatelliteSerialKeyAsync call.
        ''' </summary>
        Public Event RegisterSatelliteSerialKeyCompleted As RegisterSatelliteSerialKeyCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for GetProjectSerialKeyAsync.
        ''' </summary>
        Public Event GetProjectSerialKeyCompleted As GetProjectSerialKeyCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetTrainingSatellitesAsync completes.
        ''' </summary>
        Public Event GetTrainingSatellitesCompleted As GetTrainingSatellitesCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for CreateTrainingProjectAsync.
        ''' </summary>
        Public Event CreateTrainingProjectCompleted As CreateTrainingProjectCompletedEventHandler
        
        ''' <summary>
        ''' Raised after each GetObtenerVersionAsync call, carrying a DataTable.
        ''' </summary>
        Public Event GetObtenerVersionCompleted As GetObtenerVersionCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for GetVersionByLicenseAndProjectAsync.
        ''' </summary>
        Public Event GetVersionByLicenseAndProjectCompleted As GetVersionByLicenseAndProjectCompletedEventHandler
        
        ''' <summary>
        ''' Raised when GetObtenerUrlDescargaAsync finishes.
        ''' </summary>
        Public Event GetObtenerUrlDescargaCompleted As GetObtenerUrlDescargaCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for GetFoliosLicenseAsync.
        ''' </summary>
        Public Event GetFoliosLicenseCompleted As GetFoliosLicenseCompletedEventHandler
        
        ''' <summary>
        ''' Raised after each SetFoliosLicenseAsync call.
        ''' </summary>
        Public Event SetFoliosLicenseCompleted As SetFoliosLicenseCompletedEventHandler
        
        ''' <summary>
        ''' Completion event for GetFoliosDescargadosAsync.
        ''' </summary>
        Public Event GetFoliosDescargadosCompleted As GetFoliosDescargadosCompletedEventHandler
        
        ''' <summary>
        ''' Raised when SaveInfoCambioCFDI33Async finishes.
        ''' </summary>
        Public Event SaveInfoCambioCFDI33Completed As SaveInfoCambioCFDI33CompletedEventHandler
        
        ''' <summary>
        ''' SoapDocumentMethod fixes the SOAPAction sent with the request and wraps the call in one
        ''' literal XML element named after the operation, in the request namespace. SoapHeader
        ''' makes each call, blocking or asynchronous, also serialize the current AuthSoapHdValue
        ''' into the SOAP header. Every operation below carries the same pair of attributes, working
        ''' the same way.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' An array with upper bound -1 has no elements, matching an operation without
            ' parameters. Invoke blocks until the response arrives or the timeout passes. It
            ' throws on SOAP faults and transport errors rather than returning. The return value
            ' is element 0 of the results.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' A Nothing result stays Nothing through this cast, so callers must allow for a
            ' missing string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub HelloWorldAsync()
            ' Starts the call with no state object. Use the other overload when the call must be
            ' told apart from others, or cancelled through CancelAsync.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Every Async overload that takes a state argument follows these same steps: create the
        ''' callback once, build the argument array, then hand both to InvokeAsync with userState.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' This is Nothing only before the first asynchronous HelloWorld call on this instance.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' Returns at once. The result arrives later through OnHelloWorldOperationCompleted and
            ' the HelloWorldCompleted event. A userState still held by a pending call is rejected
            ' with an exception, so reuse a state object only after its call completes.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per asynchronous HelloWorld call and is the only place HelloWorldCompleted is
        ''' raised.
        ''' </summary>
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' HelloWorldCompletedEvent is the hidden field behind the event. Checking it skips
            ' building the event arguments when no handler is attached, and the completed call is
            ' then dropped without notice.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' The argument arrives typed as Object. The base class always passes
                ' InvokeCompletedEventArgs here, so the cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through unchanged. Handlers should
                ' check Error and Cancelled before reading the result, which is only meaningful
                ' when both show success.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends LicenseId and returns the CLS_ClientInfo in the response. Invoke finds this
        ''' method's attributes by the name passed to it, so that string must stay equal to the
        ''' method name. Renaming only one of them makes the call fail at run time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLicenseOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetLicenseOwner(ByVal LicenseId As Integer) As CLS_ClientInfo
            ' Arguments are passed by position: the array order must match this method's parameter
            ' list. New Object(0) holds exactly one element.
            Dim results() As Object = Me.Invoke("GetLicenseOwner", New Object(0) {LicenseId})
            ' CType to a class type lets Nothing through unchanged. A value of any other type
            ' throws InvalidCastException.
            Return CType(results(0),CLS_ClientInfo)
        End Function
        
        Public Overloads Sub GetLicenseOwnerAsync(ByVal LicenseId As Integer)
            Me.GetLicenseOwnerAsync(LicenseId, Nothing)
        End Sub
        
        Public Overloads Sub GetLicenseOwnerAsync(ByVal LicenseId As Integer, ByVal userState As Object)
            If (Me.GetLicenseOwnerOperationCompleted Is Nothing) Then
                Me.GetLicenseOwnerOperationCompleted = AddressOf Me.OnGetLicenseOwnerOperationCompleted
            End If
            ' This argument array is built separately from the one in GetLicenseOwner. Both must
            ' keep LicenseId in the same position.
            Me.InvokeAsync("GetLicenseOwner", New Object(0) {LicenseId}, Me.GetLicenseOwnerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion posted by InvokeAsync. invokeArgs.Results has the same layout as
        ''' the array Invoke returns on the blocking path, with the owner in element 0.
        ''' </summary>
        Private Sub OnGetLicenseOwnerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicenseOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLicenseOwnerCompleted(Me, New GetLicenseOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProjectInfo as one serialized element and returns the Integer read from the
        ''' response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function CreateProject(ByVal ProjectInfo As CLS_ProjectInfo) As Integer
            Dim results() As Object = Me.Invoke("CreateProject", New Object(0) {ProjectInfo})
            ' CType here converts to a value type. Under Option Strict Off a Nothing value
            ' converts to 0 without error.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CreateProjectAsync(ByVal ProjectInfo As CLS_ProjectInfo)
            Me.CreateProjectAsync(ProjectInfo, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Integer result reaches the caller only through CreateProjectCompleted. This method
        ''' itself returns nothing.
        ''' </summary>
        Public Overloads Sub CreateProjectAsync(ByVal ProjectInfo As CLS_ProjectInfo, ByVal userState As Object)
            If (Me.CreateProjectOperationCompleted Is Nothing) Then
                Me.CreateProjectOperationCompleted = AddressOf Me.OnCreateProjectOperationCompleted
            End If
            ' A Nothing ProjectInfo goes into the array as is. This client does not check it
            ' before sending.
            Me.InvokeAsync("CreateProject", New Object(0) {ProjectInfo}, Me.CreateProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The results are handed on whole inside the event arguments, without converting them
        ''' here.
        ''' </summary>
        Private Sub OnCreateProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateProjectCompleted(Me, New CreateProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProjectId and ProductVersion and returns the service's Boolean. The blocking call
        ''' throws on faults, so a False result means the service answered False or sent no value,
        ''' never a transport failure.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateProjectVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function UpdateProjectVersion(ByVal ProjectId As Integer, ByVal ProductVersion As String) As Boolean
            ' Two elements, upper bound 1, in the order ProjectId then ProductVersion.
            Dim results() As Object = Me.Invoke("UpdateProjectVersion", New Object(1) {ProjectId, ProductVersion})
            ' Under Option Strict Off a Nothing value converts to False here, the same as a
            ' negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateProjectVersionAsync(ByVal ProjectId As Integer, ByVal ProductVersion As String)
            Me.UpdateProjectVersionAsync(ProjectId, ProductVersion, Nothing)
        End Sub
        
        Public Overloads Sub UpdateProjectVersionAsync(ByVal ProjectId As Integer, ByVal ProductVersion As String, ByVal userState As Object)
            If (Me.UpdateProjectVersionOperationCompleted Is Nothing) Then
                Me.UpdateProjectVersionOperationCompleted = AddressOf Me.OnUpdateProjectVersionOperationCompleted
            End If
            ' The array is typed Object, so swapping ProjectId and ProductVersion here would still
            ' compile. Keep the order the same as in the blocking array.
            Me.InvokeAsync("UpdateProjectVersion", New Object(1) {ProjectId, ProductVersion}, Me.UpdateProjectVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Asynchronous failures do not throw. Handlers see them only through the Error value
        ''' passed on below.
        ''' </summary>
        Private Sub OnUpdateProjectVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateProjectVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateProjectVersionCompleted(Me, New UpdateProjectVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SerialKey and returns the array of CLS_ProjectInfo read from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjects", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetProjects(ByVal SerialKey As String) As CLS_ProjectInfo()
            Dim results() As Object = Me.Invoke("GetProjects", New Object(0) {SerialKey})
            ' The array reference is returned as deserialized. Callers should not assume it holds
            ' elements.
            Return CType(results(0),CLS_ProjectInfo())
        End Function
        
        Public Overloads Sub GetProjectsAsync(ByVal SerialKey As String)
            Me.GetProjectsAsync(SerialKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' The project array arrives later through GetProjectsCompleted, not from this call.
        ''' </summary>
        Public Overloads Sub GetProjectsAsync(ByVal SerialKey As String, ByVal userState As Object)
            If (Me.GetProjectsOperationCompleted Is Nothing) Then
                Me.GetProjectsOperationCompleted = AddressOf Me.OnGetProjectsOperationCompleted
            End If
            ' SerialKey is sent as given. A Nothing key is not replaced with an empty string here.
            Me.InvokeAsync("GetProjects", New Object(0) {SerialKey}, Me.GetProjectsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the array on untouched inside the event arguments.
        ''' </summary>
        Private Sub OnGetProjectsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectsCompleted(Me, New GetProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SerialKey and returns a CLS_LicenseInfo. It takes the same single argument as
        ''' GetProjects and CanCreateNewProject.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetLicense(ByVal SerialKey As String) As CLS_LicenseInfo
            Dim results() As Object = Me.Invoke("GetLicense", New Object(0) {SerialKey})
            ' A Nothing response stays Nothing, so callers reading license fields must test for it
            ' first.
            Return CType(results(0),CLS_LicenseInfo)
        End Function
        
        Public Overloads Sub GetLicenseAsync(ByVal SerialKey As String)
            Me.GetLicenseAsync(SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub GetLicenseAsync(ByVal SerialKey As String, ByVal userState As Object)
            If (Me.GetLicenseOperationCompleted Is Nothing) Then
                Me.GetLicenseOperationCompleted = AddressOf Me.OnGetLicenseOperationCompleted
            End If
            ' Same one-element array as the blocking call, holding SerialKey.
            Me.InvokeAsync("GetLicense", New Object(0) {SerialKey}, Me.GetLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Skips creating event arguments when no handler is attached.
        ''' </summary>
        Private Sub OnGetLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLicenseCompleted(Me, New GetLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SerialKey and returns a Boolean taken from element 0 of the results.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CanCreateNewProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function CanCreateNewProject(ByVal SerialKey As String) As Boolean
            Dim results() As Object = Me.Invoke("CanCreateNewProject", New Object(0) {SerialKey})
            ' Nothing converts to False, so this return value cannot show whether the service sent
            ' a value at all.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CanCreateNewProjectAsync(ByVal SerialKey As String)
            Me.CanCreateNewProjectAsync(SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub CanCreateNewProjectAsync(ByVal SerialKey As String, ByVal userState As Object)
            If (Me.CanCreateNewProjectOperationCompleted Is Nothing) Then
                Me.CanCreateNewProjectOperationCompleted = AddressOf Me.OnCanCreateNewProjectOperationCompleted
            End If
            ' The Boolean answer is delivered only through CanCreateNewProjectCompleted.
            Me.InvokeAsync("CanCreateNewProject", New Object(0) {SerialKey}, Me.CanCreateNewProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handlers must check Error first, because a failed call carries no usable Boolean.
        ''' </summary>
        Private Sub OnCanCreateNewProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanCreateNewProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanCreateNewProjectCompleted(Me, New CanCreateNewProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SerialKey and returns the service's string unchanged. Its content is not parsed
        ''' here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerifyLicenseExpiration", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function VerifyLicenseExpiration(ByVal SerialKey As String) As String
            Dim results() As Object = Me.Invoke("VerifyLicenseExpiration", New Object(0) {SerialKey})
            ' The string is passed through as is. Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub VerifyLicenseExpirationAsync(ByVal SerialKey As String)
            Me.VerifyLicenseExpirationAsync(SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub VerifyLicenseExpirationAsync(ByVal SerialKey As String, ByVal userState As Object)
            If (Me.VerifyLicenseExpirationOperationCompleted Is Nothing) Then
                Me.VerifyLicenseExpirationOperationCompleted = AddressOf Me.OnVerifyLicenseExpirationOperationCompleted
            End If
            ' SerialKey alone forms the argument array, matching the blocking call.
            Me.InvokeAsync("VerifyLicenseExpiration", New Object(0) {SerialKey}, Me.VerifyLicenseExpirationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards Error, Cancelled and UserState with the string result.
        ''' </summary>
        Private Sub OnVerifyLicenseExpirationOperationCompleted(ByVal arg As Object)
            If (Not (Me.VerifyLicenseExpirationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent VerifyLicenseExpirationCompleted(Me, New VerifyLicenseExpirationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends five values in one wrapped request, the license id followed by four strings, and
        ''' returns the service's Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveSecurityInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function SaveSecurityInfo(ByVal LicenseId As Integer, ByVal SecurityCode As String, ByVal Email As String, ByVal SecretQuestion As String, ByVal SecretAnswer As String) As Boolean
            ' Five elements, upper bound 4. The order LicenseId, SecurityCode, Email,
            ' SecretQuestion, SecretAnswer must match the parameter list. Three of the strings are
            ' adjacent, so a swap compiles and is not caught here.
            Dim results() As Object = Me.Invoke("SaveSecurityInfo", New Object(4) {LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer})
            ' Invoke throws on a fault or transport error, so reaching this line means a response
            ' was read.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes all five values through unchanged and adds a Nothing state.
        ''' </summary>
        Public Overloads Sub SaveSecurityInfoAsync(ByVal LicenseId As Integer, ByVal SecurityCode As String, ByVal Email As String, ByVal SecretQuestion As String, ByVal SecretAnswer As String)
            Me.SaveSecurityInfoAsync(LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer, Nothing)
        End Sub
        
        Public Overloads Sub SaveSecurityInfoAsync(ByVal LicenseId As Integer, ByVal SecurityCode As String, ByVal Email As String, ByVal SecretQuestion As String, ByVal SecretAnswer As String, ByVal userState As Object)
            If (Me.SaveSecurityInfoOperationCompleted Is Nothing) Then
                Me.SaveSecurityInfoOperationCompleted = AddressOf Me.OnSaveSecurityInfoOperationCompleted
            End If
            ' Same five-element array as the blocking call. The two arrays must be kept in step
            ' when parameters change.
            Me.InvokeAsync("SaveSecurityInfo", New Object(4) {LicenseId, SecurityCode, Email, SecretQuestion, SecretAnswer}, Me.SaveSecurityInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The Boolean from SaveSecurityInfo reaches handlers only through this event.
        ''' </summary>
        Private Sub OnSaveSecurityInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveSecurityInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveSecurityInfoCompleted(Me, New SaveSecurityInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only LicenseId and returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RecoverSecurityCode", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function RecoverSecurityCode(ByVal LicenseId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("RecoverSecurityCode", New Object(0) {LicenseId})
            ' A response without a value converts to False here.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub RecoverSecurityCodeAsync(ByVal LicenseId As Integer)
            Me.RecoverSecurityCodeAsync(LicenseId, Nothing)
        End Sub
        
        Public Overloads Sub RecoverSecurityCodeAsync(ByVal LicenseId As Integer, ByVal userState As Object)
            If (Me.RecoverSecurityCodeOperationCompleted Is Nothing) Then
                Me.RecoverSecurityCodeOperationCompleted = AddressOf Me.OnRecoverSecurityCodeOperationCompleted
            End If
            ' One-element array holding LicenseId, as in the blocking call.
            Me.InvokeAsync("RecoverSecurityCode", New Object(0) {LicenseId}, Me.RecoverSecurityCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RecoverSecurityCodeCompleted once for each asynchronous call.
        ''' </summary>
        Private Sub OnRecoverSecurityCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.RecoverSecurityCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RecoverSecurityCodeCompleted(Me, New RecoverSecurityCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so the empty array is passed. The request still carries the
        ''' AuthSoapHdValue header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMinetraConnectionInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetMinetraConnectionInfo() As CLS_ServerInfo
            Dim results() As Object = Me.Invoke("GetMinetraConnectionInfo", New Object(-1) {})
            ' Returns a CLS_ServerInfo. Nothing passes through the cast unchanged.
            Return CType(results(0),CLS_ServerInfo)
        End Function
        
        Public Overloads Sub GetMinetraConnectionInfoAsync()
            Me.GetMinetraConnectionInfoAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetMinetraConnectionInfoAsync(ByVal userState As Object)
            If (Me.GetMinetraConnectionInfoOperationCompleted Is Nothing) Then
                Me.GetMinetraConnectionInfoOperationCompleted = AddressOf Me.OnGetMinetraConnectionInfoOperationCompleted
            End If
            ' The empty argument array is rebuilt here, separate from the one in the blocking
            ' call.
            Me.InvokeAsync("GetMinetraConnectionInfo", New Object(-1) {}, Me.GetMinetraConnectionInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the server info on inside the event arguments.
        ''' </summary>
        Private Sub OnGetMinetraConnectionInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMinetraConnectionInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMinetraConnectionInfoCompleted(Me, New GetMinetraConnectionInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProjectId and returns the Integer from the response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatabaseUse", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetDatabaseUse(ByVal ProjectId As Integer) As Integer
            Dim results() As Object = Me.Invoke("GetDatabaseUse", New Object(0) {ProjectId})
            ' As with CreateProject, an absent value arrives as 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetDatabaseUseAsync(ByVal ProjectId As Integer)
            Me.GetDatabaseUseAsync(ProjectId, Nothing)
        End Sub
        
        Public Overloads Sub GetDatabaseUseAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.GetDatabaseUseOperationCompleted Is Nothing) Then
                Me.GetDatabaseUseOperationCompleted = AddressOf Me.OnGetDatabaseUseOperationCompleted
            End If
            ' ProjectId is boxed into the one-element array.
            Me.InvokeAsync("GetDatabaseUse", New Object(0) {ProjectId}, Me.GetDatabaseUseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetDatabaseUseCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnGetDatabaseUseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatabaseUseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatabaseUseCompleted(Me, New GetDatabaseUseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProjectId and returns a Boolean. Invoke runs once per call, and this method makes
        ''' no retry.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function DeleteProject(ByVal ProjectId As Integer) As Boolean
            Dim results() As Object = Me.Invoke("DeleteProject", New Object(0) {ProjectId})
            ' False covers both a False answer and a missing value.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteProjectAsync(ByVal ProjectId As Integer)
            Me.DeleteProjectAsync(ProjectId, Nothing)
        End Sub
        
        Public Overloads Sub DeleteProjectAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.DeleteProjectOperationCompleted Is Nothing) Then
                Me.DeleteProjectOperationCompleted = AddressOf Me.OnDeleteProjectOperationCompleted
            End If
            ' The delete request is started here, and its outcome arrives only through
            ' DeleteProjectCompleted.
            Me.InvokeAsync("DeleteProject", New Object(0) {ProjectId}, Me.DeleteProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handlers should check Cancelled too, because a cancelled call still reaches this method.
        ''' </summary>
        Private Sub OnDeleteProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteProjectCompleted(Me, New DeleteProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up a project by its Integer ProjectId. GetProjectByCode returns the same
        ''' CLS_ProjectInfo type from a serial key and a project code.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
            Dim results() As Object = Me.Invoke("GetProject", New Object(0) {ProjectId})
            ' A Nothing project passes through the cast unchanged.
            Return CType(results(0),CLS_ProjectInfo)
        End Function
        
        Public Overloads Sub GetProjectAsync(ByVal ProjectId As Integer)
            Me.GetProjectAsync(ProjectId, Nothing)
        End Sub
        
        Public Overloads Sub GetProjectAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.GetProjectOperationCompleted Is Nothing) Then
                Me.GetProjectOperationCompleted = AddressOf Me.OnGetProjectOperationCompleted
            End If
            ' ProjectId alone fills the array.
            Me.InvokeAsync("GetProject", New Object(0) {ProjectId}, Me.GetProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the project result inside the event arguments.
        ''' </summary>
        Private Sub OnGetProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectCompleted(Me, New GetProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends SerialKey and ProjectCode and returns one CLS_ProjectInfo.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectByCode", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetProjectByCode(ByVal SerialKey As String, ByVal ProjectCode As String) As CLS_ProjectInfo
            ' SerialKey goes first and ProjectCode second. Both are strings, so a swapped call
            ' compiles.
            Dim results() As Object = Me.Invoke("GetProjectByCode", New Object(1) {SerialKey, ProjectCode})
            ' Nothing stays Nothing, as in GetProject.
            Return CType(results(0),CLS_ProjectInfo)
        End Function
        
        Public Overloads Sub GetProjectByCodeAsync(ByVal SerialKey As String, ByVal ProjectCode As String)
            Me.GetProjectByCodeAsync(SerialKey, ProjectCode, Nothing)
        End Sub
        
        Public Overloads Sub GetProjectByCodeAsync(ByVal SerialKey As String, ByVal ProjectCode As String, ByVal userState As Object)
            If (Me.GetProjectByCodeOperationCompleted Is Nothing) Then
                Me.GetProjectByCodeOperationCompleted = AddressOf Me.OnGetProjectByCodeOperationCompleted
            End If
            ' Keeps SerialKey before ProjectCode, matching the blocking array.
            Me.InvokeAsync("GetProjectByCode", New Object(1) {SerialKey, ProjectCode}, Me.GetProjectByCodeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetProjectByCodeCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnGetProjectByCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectByCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectByCodeCompleted(Me, New GetProjectByCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns an Integer. Apart from the header, nothing from the
        ''' caller goes into the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LoadBlacklist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function LoadBlacklist() As Integer
            Dim results() As Object = Me.Invoke("LoadBlacklist", New Object(-1) {})
            ' A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub LoadBlacklistAsync()
            Me.LoadBlacklistAsync(Nothing)
        End Sub
        
        Public Overloads Sub LoadBlacklistAsync(ByVal userState As Object)
            If (Me.LoadBlacklistOperationCompleted Is Nothing) Then
                Me.LoadBlacklistOperationCompleted = AddressOf Me.OnLoadBlacklistOperationCompleted
            End If
            ' Sends the empty argument array, the same as the blocking call.
            Me.InvokeAsync("LoadBlacklist", New Object(-1) {}, Me.LoadBlacklistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the Integer result through the event arguments.
        ''' </summary>
        Private Sub OnLoadBlacklistOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadBlacklistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadBlacklistCompleted(Me, New LoadBlacklistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends RFC and returns an Integer rather than a Boolean. The value is passed on as the
        ''' service sent it, with no mapping to True or False here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExistsRFC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function ExistsRFC(ByVal RFC As String) As Integer
            Dim results() As Object = Me.Invoke("ExistsRFC", New Object(0) {RFC})
            ' A missing value becomes 0, the same as a real zero.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ExistsRFCAsync(ByVal RFC As String)
            Me.ExistsRFCAsync(RFC, Nothing)
        End Sub
        
        Public Overloads Sub ExistsRFCAsync(ByVal RFC As String, ByVal userState As Object)
            If (Me.ExistsRFCOperationCompleted Is Nothing) Then
                Me.ExistsRFCOperationCompleted = AddressOf Me.OnExistsRFCOperationCompleted
            End If
            ' RFC alone fills the array.
            Me.InvokeAsync("ExistsRFC", New Object(0) {RFC}, Me.ExistsRFCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ExistsRFCCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnExistsRFCOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExistsRFCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExistsRFCCompleted(Me, New ExistsRFCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the same single RFC argument as ExistsRFC but returns a string array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ListasRFC", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function ListasRFC(ByVal RFC As String) As String()
            Dim results() As Object = Me.Invoke("ListasRFC", New Object(0) {RFC})
            ' A Nothing array stays Nothing, so callers must test for it before reading Length.
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub ListasRFCAsync(ByVal RFC As String)
            Me.ListasRFCAsync(RFC, Nothing)
        End Sub
        
        Public Overloads Sub ListasRFCAsync(ByVal RFC As String, ByVal userState As Object)
            If (Me.ListasRFCOperationCompleted Is Nothing) Then
                Me.ListasRFCOperationCompleted = AddressOf Me.OnListasRFCOperationCompleted
            End If
            ' The same one-element array as ListasRFC builds.
            Me.InvokeAsync("ListasRFC", New Object(0) {RFC}, Me.ListasRFCOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the string array inside the event arguments.
        ''' </summary>
        Private Sub OnListasRFCOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListasRFCCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListasRFCCompleted(Me, New ListasRFCCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole CLS_ClientInfo, the type GetLicenseOwner returns. It gets back a
        ''' CLS_LicenseInfo, the type GetLicense returns.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateDemoLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function CreateDemoLicense(ByVal ClientInfo As CLS_ClientInfo) As CLS_LicenseInfo
            Dim results() As Object = Me.Invoke("CreateDemoLicense", New Object(0) {ClientInfo})
            ' A Nothing license passes through unchanged.
            Return CType(results(0),CLS_LicenseInfo)
        End Function
        
        Public Overloads Sub CreateDemoLicenseAsync(ByVal ClientInfo As CLS_ClientInfo)
            Me.CreateDemoLicenseAsync(ClientInfo, Nothing)
        End Sub
        
        Public Overloads Sub CreateDemoLicenseAsync(ByVal ClientInfo As CLS_ClientInfo, ByVal userState As Object)
            If (Me.CreateDemoLicenseOperationCompleted Is Nothing) Then
                Me.CreateDemoLicenseOperationCompleted = AddressOf Me.OnCreateDemoLicenseOperationCompleted
            End If
            ' ClientInfo is sent as one serialized element.
            Me.InvokeAsync("CreateDemoLicense", New Object(0) {ClientInfo}, Me.CreateDemoLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CreateDemoLicenseCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnCreateDemoLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateDemoLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateDemoLicenseCompleted(Me, New CreateDemoLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProgramCode and SerialKey and returns one CLS_SatelliteSerialKeyInfo.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSatelliteSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As CLS_SatelliteSerialKeyInfo
            ' ProgramCode goes first and SerialKey second, the reverse of GetProjectByCode, where
            ' SerialKey leads. Check the argument order at call sites.
            Dim results() As Object = Me.Invoke("GetSatelliteSerialKey", New Object(1) {ProgramCode, SerialKey})
            ' Nothing passes through the cast unchanged.
            Return CType(results(0),CLS_SatelliteSerialKeyInfo)
        End Function
        
        Public Overloads Sub GetSatelliteSerialKeyAsync(ByVal ProgramCode As String, ByVal SerialKey As String)
            Me.GetSatelliteSerialKeyAsync(ProgramCode, SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub GetSatelliteSerialKeyAsync(ByVal ProgramCode As String, ByVal SerialKey As String, ByVal userState As Object)
            If (Me.GetSatelliteSerialKeyOperationCompleted Is Nothing) Then
                Me.GetSatelliteSerialKeyOperationCompleted = AddressOf Me.OnGetSatelliteSerialKeyOperationCompleted
            End If
            ' ProgramCode comes first, then SerialKey, as in the blocking array above.
            Me.InvokeAsync("GetSatelliteSerialKey", New Object(1) {ProgramCode, SerialKey}, Me.GetSatelliteSerialKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the serial-key info inside the event arguments.
        ''' </summary>
        Private Sub OnGetSatelliteSerialKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSatelliteSerialKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSatelliteSerialKeyCompleted(Me, New GetSatelliteSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a Decimal ProjectId with ProgramCode and returns a Long read from element 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterSatellite", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function RegisterSatellite(ByVal ProjectId As Decimal, ByVal ProgramCode As String) As Long
            ' ProjectId is Decimal here and in UnregisterSatellite, but Integer in
            ' RegisterSatelliteSerialKey and elsewhere. The parameter's type decides the XML type
            ' sent, so callers holding an Integer are widened to Decimal for this call.
            Dim results() As Object = Me.Invoke("RegisterSatellite", New Object(1) {ProjectId, ProgramCode})
            ' The result comes back as a Long, unlike the Integer ids returned by CreateProject
            ' and CreateTrainingProject.
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' An Integer project id passed here widens to Decimal implicitly, so call sites holding
        ''' the Integer ids from CreateProject need no conversion.
        ''' </summary>
        Public Overloads Sub RegisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String)
            Me.RegisterSatelliteAsync(ProjectId, ProgramCode, Nothing)
        End Sub
        
        Public Overloads Sub RegisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String, ByVal userState As Object)
            If (Me.RegisterSatelliteOperationCompleted Is Nothing) Then
                Me.RegisterSatelliteOperationCompleted = AddressOf Me.OnRegisterSatelliteOperationCompleted
            End If
            ' ProjectId is boxed as a Decimal, so the asynchronous request carries the same XML
            ' type as the blocking one.
            Me.InvokeAsync("RegisterSatellite", New Object(1) {ProjectId, ProgramCode}, Me.RegisterSatelliteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The Long result travels inside the event arguments.
        ''' </summary>
        Private Sub OnRegisterSatelliteOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterSatelliteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterSatelliteCompleted(Me, New RegisterSatelliteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same arguments as RegisterSatellite, a Decimal ProjectId then ProgramCode, but
        ''' returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UnregisterSatellite", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function UnregisterSatellite(ByVal ProjectId As Decimal, ByVal ProgramCode As String) As Boolean
            Dim results() As Object = Me.Invoke("UnregisterSatellite", New Object(1) {ProjectId, ProgramCode})
            ' A missing value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UnregisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String)
            Me.UnregisterSatelliteAsync(ProjectId, ProgramCode, Nothing)
        End Sub
        
        Public Overloads Sub UnregisterSatelliteAsync(ByVal ProjectId As Decimal, ByVal ProgramCode As String, ByVal userState As Object)
            If (Me.UnregisterSatelliteOperationCompleted Is Nothing) Then
                Me.UnregisterSatelliteOperationCompleted = AddressOf Me.OnUnregisterSatelliteOperationCompleted
            End If
            ' Same two-element order as the blocking UnregisterSatellite.
            Me.InvokeAsync("UnregisterSatellite", New Object(1) {ProjectId, ProgramCode}, Me.UnregisterSatelliteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UnregisterSatelliteCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnUnregisterSatelliteOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnregisterSatelliteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UnregisterSatelliteCompleted(Me, New UnregisterSatelliteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a String, not a Boolean, so the answer is whatever text the service sends. It is
        ''' not turned into a yes or no here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SatelliteSerialIsValidForRegister", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function SatelliteSerialIsValidForRegister(ByVal ProgramCode As String, ByVal SerialKey As String) As String
            ' Same order as GetSatelliteSerialKey: ProgramCode, then SerialKey.
            Dim results() As Object = Me.Invoke("SatelliteSerialIsValidForRegister", New Object(1) {ProgramCode, SerialKey})
            ' The string is returned unchanged, and Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SatelliteSerialIsValidForRegisterAsync(ByVal ProgramCode As String, ByVal SerialKey As String)
            Me.SatelliteSerialIsValidForRegisterAsync(ProgramCode, SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub SatelliteSerialIsValidForRegisterAsync(ByVal ProgramCode As String, ByVal SerialKey As String, ByVal userState As Object)
            If (Me.SatelliteSerialIsValidForRegisterOperationCompleted Is Nothing) Then
                Me.SatelliteSerialIsValidForRegisterOperationCompleted = AddressOf Me.OnSatelliteSerialIsValidForRegisterOperationCompleted
            End If
            ' ProgramCode first, then SerialKey, matching the blocking call.
            Me.InvokeAsync("SatelliteSerialIsValidForRegister", New Object(1) {ProgramCode, SerialKey}, Me.SatelliteSerialIsValidForRegisterOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the string answer through the event arguments.
        ''' </summary>
        Private Sub OnSatelliteSerialIsValidForRegisterOperationCompleted(ByVal arg As Object)
            If (Not (Me.SatelliteSerialIsValidForRegisterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SatelliteSerialIsValidForRegisterCompleted(Me, New SatelliteSerialIsValidForRegisterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes an Integer ProjectId, unlike RegisterSatellite's Decimal, plus ProgramCode and
        ''' SerialKey, and returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RegisterSatelliteSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function RegisterSatelliteSerialKey(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            ' Three elements in the order ProjectId, ProgramCode, SerialKey. The two strings can
            ' be swapped without a compile error.
            Dim results() As Object = Me.Invoke("RegisterSatelliteSerialKey", New Object(2) {ProjectId, ProgramCode, SerialKey})
            ' A missing value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub RegisterSatelliteSerialKeyAsync(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String)
            Me.RegisterSatelliteSerialKeyAsync(ProjectId, ProgramCode, SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub RegisterSatelliteSerialKeyAsync(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String, ByVal userState As Object)
            If (Me.RegisterSatelliteSerialKeyOperationCompleted Is Nothing) Then
                Me.RegisterSatelliteSerialKeyOperationCompleted = AddressOf Me.OnRegisterSatelliteSerialKeyOperationCompleted
            End If
            ' Same three-element order as the blocking array.
            Me.InvokeAsync("RegisterSatelliteSerialKey", New Object(2) {ProjectId, ProgramCode, SerialKey}, Me.RegisterSatelliteSerialKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RegisterSatelliteSerialKeyCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnRegisterSatelliteSerialKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.RegisterSatelliteSerialKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterSatelliteSerialKeyCompleted(Me, New RegisterSatelliteSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends ProjectId and returns an array of CLS_SatelliteSerialKeyInfo, the element type
        ''' GetSatelliteSerialKey returns one at a time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProjectSerialKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetProjectSerialKey(ByVal ProjectId As Integer) As CLS_SatelliteSerialKeyInfo()
            Dim results() As Object = Me.Invoke("GetProjectSerialKey", New Object(0) {ProjectId})
            ' A Nothing array stays Nothing, so callers should check before looping.
            Return CType(results(0),CLS_SatelliteSerialKeyInfo())
        End Function
        
        Public Overloads Sub GetProjectSerialKeyAsync(ByVal ProjectId As Integer)
            Me.GetProjectSerialKeyAsync(ProjectId, Nothing)
        End Sub
        
        Public Overloads Sub GetProjectSerialKeyAsync(ByVal ProjectId As Integer, ByVal userState As Object)
            If (Me.GetProjectSerialKeyOperationCompleted Is Nothing) Then
                Me.GetProjectSerialKeyOperationCompleted = AddressOf Me.OnGetProjectSerialKeyOperationCompleted
            End If
            ' ProjectId alone fills the array.
            Me.InvokeAsync("GetProjectSerialKey", New Object(0) {ProjectId}, Me.GetProjectSerialKeyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the array inside the event arguments.
        ''' </summary>
        Private Sub OnGetProjectSerialKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProjectSerialKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProjectSerialKeyCompleted(Me, New GetProjectSerialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns an array of CLS_SatelliteInfo.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTrainingSatellites", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetTrainingSatellites() As CLS_SatelliteInfo()
            Dim results() As Object = Me.Invoke("GetTrainingSatellites", New Object(-1) {})
            ' Nothing passes through the cast unchanged.
            Return CType(results(0),CLS_SatelliteInfo())
        End Function
        
        Public Overloads Sub GetTrainingSatellitesAsync()
            Me.GetTrainingSatellitesAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetTrainingSatellitesAsync(ByVal userState As Object)
            If (Me.GetTrainingSatellitesOperationCompleted Is Nothing) Then
                Me.GetTrainingSatellitesOperationCompleted = AddressOf Me.OnGetTrainingSatellitesOperationCompleted
            End If
            ' The empty argument array again, as in the blocking call.
            Me.InvokeAsync("GetTrainingSatellites", New Object(-1) {}, Me.GetTrainingSatellitesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetTrainingSatellitesCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnGetTrainingSatellitesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTrainingSatellitesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTrainingSatellitesCompleted(Me, New GetTrainingSatellitesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends TrainingProjectId and SerialKey and returns an Integer, the same return type as
        ''' CreateProject.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateTrainingProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function CreateTrainingProject(ByVal TrainingProjectId As Integer, ByVal SerialKey As String) As Integer
            ' TrainingProjectId goes first, then SerialKey.
            Dim results() As Object = Me.Invoke("CreateTrainingProject", New Object(1) {TrainingProjectId, SerialKey})
            ' A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CreateTrainingProjectAsync(ByVal TrainingProjectId As Integer, ByVal SerialKey As String)
            Me.CreateTrainingProjectAsync(TrainingProjectId, SerialKey, Nothing)
        End Sub
        
        Public Overloads Sub CreateTrainingProjectAsync(ByVal TrainingProjectId As Integer, ByVal SerialKey As String, ByVal userState As Object)
            If (Me.CreateTrainingProjectOperationCompleted Is Nothing) Then
                Me.CreateTrainingProjectOperationCompleted = AddressOf Me.OnCreateTrainingProjectOperationCompleted
            End If
            ' TrainingProjectId first, then SerialKey, as in the blocking array.
            Me.InvokeAsync("CreateTrainingProject", New Object(1) {TrainingProjectId, SerialKey}, Me.CreateTrainingProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the Integer result through the event arguments.
        ''' </summary>
        Private Sub OnCreateTrainingProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateTrainingProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateTrainingProjectCompleted(Me, New CreateTrainingProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments. The response is read into a System.Data.DataTable by the XML
        ''' serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetObtenerVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetObtenerVersion() As System.Data.DataTable
            Dim results() As Object = Me.Invoke("GetObtenerVersion", New Object(-1) {})
            ' The table is returned as deserialized from the response. Its columns are whatever
            ' the service sends, so callers must not assume a fixed set.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetObtenerVersionAsync()
            Me.GetObtenerVersionAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetObtenerVersionAsync(ByVal userState As Object)
            If (Me.GetObtenerVersionOperationCompleted Is Nothing) Then
                Me.GetObtenerVersionOperationCompleted = AddressOf Me.OnGetObtenerVersionOperationCompleted
            End If
            ' Sends no arguments, only the header.
            Me.InvokeAsync("GetObtenerVersion", New Object(-1) {}, Me.GetObtenerVersionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The DataTable reaches handlers inside the event arguments.
        ''' </summary>
        Private Sub OnGetObtenerVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetObtenerVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetObtenerVersionCompleted(Me, New GetObtenerVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes License and Project as strings, where other operations use Integer ids, and
        ''' returns a DataTable like GetObtenerVersion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVersionByLicenseAndProject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetVersionByLicenseAndProject(ByVal License As String, ByVal Project As String) As System.Data.DataTable
            ' License and Project are both strings, so swapping them compiles and goes unnoticed
            ' until the service answers.
            Dim results() As Object = Me.Invoke("GetVersionByLicenseAndProject", New Object(1) {License, Project})
            ' A Nothing table passes through unchanged.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetVersionByLicenseAndProjectAsync(ByVal License As String, ByVal Project As String)
            Me.GetVersionByLicenseAndProjectAsync(License, Project, Nothing)
        End Sub
        
        Public Overloads Sub GetVersionByLicenseAndProjectAsync(ByVal License As String, ByVal Project As String, ByVal userState As Object)
            If (Me.GetVersionByLicenseAndProjectOperationCompleted Is Nothing) Then
                Me.GetVersionByLicenseAndProjectOperationCompleted = AddressOf Me.OnGetVersionByLicenseAndProjectOperationCompleted
            End If
            ' License first, then Project, matching the blocking array.
            Me.InvokeAsync("GetVersionByLicenseAndProject", New Object(1) {License, Project}, Me.GetVersionByLicenseAndProjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetVersionByLicenseAndProjectCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnGetVersionByLicenseAndProjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVersionByLicenseAndProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVersionByLicenseAndProjectCompleted(Me, New GetVersionByLicenseAndProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one string and returns one string. Neither is checked or parsed by this client.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetObtenerUrlDescarga", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetObtenerUrlDescarga(ByVal Version_Solicitada As String) As String
            Dim results() As Object = Me.Invoke("GetObtenerUrlDescarga", New Object(0) {Version_Solicitada})
            ' The returned string is passed on as is.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetObtenerUrlDescargaAsync(ByVal Version_Solicitada As String)
            Me.GetObtenerUrlDescargaAsync(Version_Solicitada, Nothing)
        End Sub
        
        Public Overloads Sub GetObtenerUrlDescargaAsync(ByVal Version_Solicitada As String, ByVal userState As Object)
            If (Me.GetObtenerUrlDescargaOperationCompleted Is Nothing) Then
                Me.GetObtenerUrlDescargaOperationCompleted = AddressOf Me.OnGetObtenerUrlDescargaOperationCompleted
            End If
            ' Version_Solicitada alone fills the array.
            Me.InvokeAsync("GetObtenerUrlDescarga", New Object(0) {Version_Solicitada}, Me.GetObtenerUrlDescargaOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the string result through the event arguments.
        ''' </summary>
        Private Sub OnGetObtenerUrlDescargaOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetObtenerUrlDescargaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetObtenerUrlDescargaCompleted(Me, New GetObtenerUrlDescargaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the license as a String and returns an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFoliosLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetFoliosLicense(ByVal License As String) As Integer
            Dim results() As Object = Me.Invoke("GetFoliosLicense", New Object(0) {License})
            ' A missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetFoliosLicenseAsync(ByVal License As String)
            Me.GetFoliosLicenseAsync(License, Nothing)
        End Sub
        
        Public Overloads Sub GetFoliosLicenseAsync(ByVal License As String, ByVal userState As Object)
            If (Me.GetFoliosLicenseOperationCompleted Is Nothing) Then
                Me.GetFoliosLicenseOperationCompleted = AddressOf Me.OnGetFoliosLicenseOperationCompleted
            End If
            ' License alone fills the array.
            Me.InvokeAsync("GetFoliosLicense", New Object(0) {License}, Me.GetFoliosLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFoliosLicenseCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnGetFoliosLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFoliosLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFoliosLicenseCompleted(Me, New GetFoliosLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one CLS_FoliosControlInfo and returns the string the service answers with.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetFoliosLicense", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function SetFoliosLicense(ByVal Movimiento As CLS_FoliosControlInfo) As String
            Dim results() As Object = Me.Invoke("SetFoliosLicense", New Object(0) {Movimiento})
            ' The string is returned unchanged.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetFoliosLicenseAsync(ByVal Movimiento As CLS_FoliosControlInfo)
            Me.SetFoliosLicenseAsync(Movimiento, Nothing)
        End Sub
        
        Public Overloads Sub SetFoliosLicenseAsync(ByVal Movimiento As CLS_FoliosControlInfo, ByVal userState As Object)
            If (Me.SetFoliosLicenseOperationCompleted Is Nothing) Then
                Me.SetFoliosLicenseOperationCompleted = AddressOf Me.OnSetFoliosLicenseOperationCompleted
            End If
            ' Movimiento is sent as one serialized object. Any fields left unset are sent with
            ' their default values.
            Me.InvokeAsync("SetFoliosLicense", New Object(0) {Movimiento}, Me.SetFoliosLicenseOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the string result inside the event arguments.
        ''' </summary>
        Private Sub OnSetFoliosLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetFoliosLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetFoliosLicenseCompleted(Me, New SetFoliosLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two Integer ids and returns a DataTable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFoliosDescargados", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function GetFoliosDescargados(ByVal IdLicencia As Integer, ByVal IdProyecto As Integer) As System.Data.DataTable
            ' IdLicencia goes before IdProyecto. Both are Integer, so a swap compiles and reaches
            ' the service unchanged.
            Dim results() As Object = Me.Invoke("GetFoliosDescargados", New Object(1) {IdLicencia, IdProyecto})
            ' Nothing passes through the cast unchanged.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetFoliosDescargadosAsync(ByVal IdLicencia As Integer, ByVal IdProyecto As Integer)
            Me.GetFoliosDescargadosAsync(IdLicencia, IdProyecto, Nothing)
        End Sub
        
        Public Overloads Sub GetFoliosDescargadosAsync(ByVal IdLicencia As Integer, ByVal IdProyecto As Integer, ByVal userState As Object)
            If (Me.GetFoliosDescargadosOperationCompleted Is Nothing) Then
                Me.GetFoliosDescargadosOperationCompleted = AddressOf Me.OnGetFoliosDescargadosOperationCompleted
            End If
            ' IdLicencia first, then IdProyecto, as in the blocking array.
            Me.InvokeAsync("GetFoliosDescargados", New Object(1) {IdLicencia, IdProyecto}, Me.GetFoliosDescargadosOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetFoliosDescargadosCompleted for each asynchronous call.
        ''' </summary>
        Private Sub OnGetFoliosDescargadosOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFoliosDescargadosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFoliosDescargadosCompleted(Me, New GetFoliosDescargadosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the single paramsString argument and returns an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveInfoCambioCFDI33", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped), _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthSoapHdValue")> _
        Public Function SaveInfoCambioCFDI33(ByVal paramsString As String) As Integer
            ' Returns an Integer result. Under Option Strict Off a Nothing value converts to 0,
            ' the same as a real zero.
            Dim results() As Object = Me.Invoke("SaveInfoCambioCFDI33", New Object(0) {paramsString})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub SaveInfoCambioCFDI33Async(ByVal paramsString As String)
            Me.SaveInfoCambioCFDI33Async(paramsString, Nothing)
        End Sub
        
        Public Overloads Sub SaveInfoCambioCFDI33Async(ByVal paramsString As String, ByVal userState As Object)
            If (Me.SaveInfoCambioCFDI33OperationCompleted Is Nothing) Then
                Me.SaveInfoCambioCFDI33OperationCompleted = AddressOf Me.OnSaveInfoCambioCFDI33OperationCompleted
            End If
            ' The whole payload travels as the single string paramsString, so its inner layout is
            ' not checked by this client.
            Me.InvokeAsync("SaveInfoCambioCFDI33", New Object(0) {paramsString}, Me.SaveInfoCambioCFDI33OperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the Integer result through the event arguments.
        ''' </summary>
        Private Sub OnSaveInfoCambioCFDI33OperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveInfoCambioCFDI33CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveInfoCambioCFDI33Completed(Me, New SaveInfoCambioCFDI33CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The base CancelAsync is protected; this makes it callable from outside. The pending call
        ''' is matched by the userState given to its Async overload, so a call needs its own state
        ''' object to be cancelled on its own. A cancelled call still raises its Completed event,
        ''' with Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Reaches only calls started by an Async overload. A blocking call has no state
            ' registered to match.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Shared by the constructor and the Url setter. It reads only its argument and no instance
        ''' state.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Checked before building the Uri, which cannot be built from Nothing. A missing or
            ' empty address counts as non-local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address throws UriFormatException here. So the constructor
            ' throws for such a settings value. The Url setter throws for one only while the
            ' current address is local and the credentials were not set by a caller, because
            ' AndAlso stops before the new value is tested otherwise.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only host localhost on port 1024 or higher counts as local, and the host name is
            ' compared ignoring case. Example: localhost on port 8080 gives True. Localhost on the
            ' default HTTP port 80 gives False. Any other host gives False whatever its port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Reached for remote hosts and for localhost on ports below 1024. Example: localhost
            ' on port 443 gives False.
            Return false
        End Function
    End Class
    
End Namespace
