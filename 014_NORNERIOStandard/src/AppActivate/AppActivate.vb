' Wraps a remote licensing SOAP service in a client class that sends license import, license
' lookup and activation requests, either blocking or in the background. Each operation has a
' synchronous function that calls Invoke and casts the first returned value. Each also has a pair
' of async overloads that go through InvokeAsync to a private completion handler, which raises a
' public event carrying one of the four event-argument classes below. The constructor reads the
' endpoint from application settings. A private flag records whether the credential setting was
' chosen on purpose, so that moving the URL away from a local endpoint can undo an automatic
' choice. Callers read async results through each event argument's Result property, which throws
' if the call failed or was cancelled.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AppActivate
    
    ''' <summary>
    ''' Every public operation sends its arguments as a wrapped literal SOAP document against the
    ''' binding named here, so the names and order of values in each argument array must match the
    ''' service contract.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="AppActivateSoap", [Namespace]:="https://licensing.example/AppActivate_V4.asmx")>  _
    Public Class AppActivate
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for ImportLicenseDataAsync, created on first use and then reused;
        ''' the next three fields follow the same pattern for their own operations.
        ''' </summary>
        Private ImportLicenseDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLicenseDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AppActivateExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CallAppActivateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller, or the constructor for a non-local endpoint, has settled the
        ''' credential setting; while it is False, the Url setter may switch default credentials
        ''' back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through the shadowed Url property runs its setter before the credential
            ' decision below is made.
            Me.Url = Global.NORNERIO.Standard.My.MySettings.Default.AK_Standard_Components_AppActivate_AppActivate
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also reset a credential setting
        ''' that was chosen automatically.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, so the explicit-choice flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property only to record that the caller made the choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From here on, the Url setter never overrides the credential setting again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised through the completion delegate after an ImportLicenseDataAsync call finishes,
        ''' fails or is cancelled; the other three events work the same way for their own
        ''' operations.
        ''' </summary>
        Public Event ImportLicenseDataCompleted As ImportLicenseDataCompletedEventHandler
        
        Public Event GetLicenseDataCompleted As GetLicenseDataCompletedEventHandler
        
        Public Event AppActivateExCompleted As AppActivateExCompletedEventHandler
        
        Public Event CallAppActivateCompleted As CallAppActivateCompletedEventHandler

        'ImportLicenseData
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://licensing.example/AppActivate_V4.asmx/ImportLicenseData", RequestNamespace:="https://licensing.example/AppActivate_V4.asmx", ResponseNamespace:="https://licensing.example/AppActivate_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function ImportLicenseData(ByVal GUID_License As String, ByVal DBHost As String, ByVal DBDataBase As String, ByVal DBInstance As String, ByVal DBCheckSumme As String, ByVal DBCheckSummeCluster As String) As String
            ' Blocks until the response arrives; Invoke throws on SOAP faults or transport errors,
            ' and the first element of the returned array holds the string result.
            Dim results() As Object = Me.Invoke("ImportLicenseData", New Object() {GUID_License, DBHost, DBDataBase, DBInstance, DBCheckSumme, DBCheckSummeCluster})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Overload without user state; a completion started here cannot be told apart from others
        ''' by its UserState.
        ''' </summary>
        Public Overloads Sub ImportLicenseDataAsync(ByVal GUID_License As String, ByVal DBHost As String, ByVal DBDataBase As String, ByVal DBInstance As String, ByVal DBCheckSumme As String, ByVal DBCheckSummeCluster As String)
            Me.ImportLicenseDataAsync(GUID_License, DBHost, DBDataBase, DBInstance, DBCheckSumme, DBCheckSummeCluster, Nothing)
        End Sub
        
        Public Overloads Sub ImportLicenseDataAsync(ByVal GUID_License As String, ByVal DBHost As String, ByVal DBDataBase As String, ByVal DBInstance As String, ByVal DBCheckSumme As String, ByVal DBCheckSummeCluster As String, ByVal userState As Object)
            ' Lazy creation keeps one delegate per proxy instance instead of allocating a new one
            ' for each call.
            If (Me.ImportLicenseDataOperationCompleted Is Nothing) Then
                Me.ImportLicenseDataOperationCompleted = AddressOf Me.OnImportLicenseDataOperationCompleted
            End If
            ' Returns at once, and the result, any exception and the cancelled flag arrive later
            ' in the InvokeCompletedEventArgs handed to the completion handler. A non-Nothing
            ' userState that a pending call is already using is rejected by the base class.
            Me.InvokeAsync("ImportLicenseData", New Object() {GUID_License, DBHost, DBDataBase, DBInstance, DBCheckSumme, DBCheckSummeCluster}, Me.ImportLicenseDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the base class's generic completion arguments into the typed event arguments; with
        ''' no subscriber, the outcome is dropped, including any error.
        ''' </summary>
        Private Sub OnImportLicenseDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImportLicenseDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImportLicenseDataCompleted(Me, New ImportLicenseDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        'GetLicenseData
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://licensing.example/AppActivate_V4.asmx/GetLicenseData", RequestNamespace:="https://licensing.example/AppActivate_V4.asmx", ResponseNamespace:="https://licensing.example/AppActivate_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLicenseData(ByVal GUID_License As String) As String
            ' The one-element argument array carries only the license key; the service's string
            ' answer comes back as the first result element.
            Dim results() As Object = Me.Invoke("GetLicenseData", New Object() {GUID_License})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetLicenseDataAsync(ByVal GUID_License As String)
            Me.GetLicenseDataAsync(GUID_License, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate and InvokeAsync pattern as the ImportLicenseData overloads, with the
        ''' license key as the only argument.
        ''' </summary>
        Public Overloads Sub GetLicenseDataAsync(ByVal GUID_License As String, ByVal userState As Object)
            If (Me.GetLicenseDataOperationCompleted Is Nothing) Then
                Me.GetLicenseDataOperationCompleted = AddressOf Me.OnGetLicenseDataOperationCompleted
            End If
            Me.InvokeAsync("GetLicenseData", New Object() {GUID_License}, Me.GetLicenseDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Fires GetLicenseDataCompleted only when a handler is attached, wrapping the raw results
        ''' for typed access.
        ''' </summary>
        Private Sub OnGetLicenseDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLicenseDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLicenseDataCompleted(Me, New GetLicenseDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        'AppActivateEx
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://licensing.example/AppActivate_V4.asmx/AppActivateEx", RequestNamespace:="https://licensing.example/AppActivate_V4.asmx", ResponseNamespace:="https://licensing.example/AppActivate_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AppActivateEx(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String, ByVal AppID As Integer, ByVal IPAdresse As String, ByVal Hostname As String, ByVal MaschineCode As String, ByVal MACAdresse As String, ByVal CPUID As String, ByVal Domain As String, ByVal UserName As String, ByVal MachineName As String) As Boolean
            ' The thirteen values are sent in exactly this order, with AppID as an integer and the
            ' rest as strings; the Boolean answer is the first result element.
            Dim results() As Object = Me.Invoke("AppActivateEx", New Object() {CDKey, Vorname, Nachname, Organisation, AppID, IPAdresse, Hostname, MaschineCode, MACAdresse, CPUID, Domain, UserName, MachineName})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub AppActivateExAsync(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String, ByVal AppID As Integer, ByVal IPAdresse As String, ByVal Hostname As String, ByVal MaschineCode As String, ByVal MACAdresse As String, ByVal CPUID As String, ByVal Domain As String, ByVal UserName As String, ByVal MachineName As String)
            Me.AppActivateExAsync(CDKey, Vorname, Nachname, Organisation, AppID, IPAdresse, Hostname, MaschineCode, MACAdresse, CPUID, Domain, UserName, MachineName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate pattern; the argument array must list the values in the same order as
        ''' the synchronous call.
        ''' </summary>
        Public Overloads Sub AppActivateExAsync(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String, ByVal AppID As Integer, ByVal IPAdresse As String, ByVal Hostname As String, ByVal MaschineCode As String, ByVal MACAdresse As String, ByVal CPUID As String, ByVal Domain As String, ByVal UserName As String, ByVal MachineName As String, ByVal userState As Object)
            If (Me.AppActivateExOperationCompleted Is Nothing) Then
                Me.AppActivateExOperationCompleted = AddressOf Me.OnAppActivateExOperationCompleted
            End If
            Me.InvokeAsync("AppActivateEx", New Object() {CDKey, Vorname, Nachname, Organisation, AppID, IPAdresse, Hostname, MaschineCode, MACAdresse, CPUID, Domain, UserName, MachineName}, Me.AppActivateExOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Fires AppActivateExCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnAppActivateExOperationCompleted(ByVal arg As Object)
            If (Not (Me.AppActivateExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AppActivateExCompleted(Me, New AppActivateExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        'AppActivate
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://licensing.example/AppActivate_V4.asmx/AppActivate", RequestElementName:="AppActivate", RequestNamespace:="https://licensing.example/AppActivate_V4.asmx", ResponseElementName:="AppActivateResponse", ResponseNamespace:="https://licensing.example/AppActivate_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CallAppActivate(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String, ByVal AppID As Integer, ByVal IPAdresse As String, ByVal Hostname As String, ByVal MaschineCode As String, ByVal MACAdresse As String, ByVal CPUID As String) As <System.Xml.Serialization.XmlElementAttribute("AppActivateResult")> Boolean
            ' Invoke looks up the client method by this name to read its SOAP attribute, so the
            ' string must stay CallAppActivate, even though the request element on the wire is
            ' AppActivate and the result element is AppActivateResult.
            Dim results() As Object = Me.Invoke("CallAppActivate", New Object() {CDKey, Vorname, Nachname, Organisation, AppID, IPAdresse, Hostname, MaschineCode, MACAdresse, CPUID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CallAppActivateAsync(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String, ByVal AppID As Integer, ByVal IPAdresse As String, ByVal Hostname As String, ByVal MaschineCode As String, ByVal MACAdresse As String, ByVal CPUID As String)
            Me.CallAppActivateAsync(CDKey, Vorname, Nachname, Organisation, AppID, IPAdresse, Hostname, MaschineCode, MACAdresse, CPUID, Nothing)
        End Sub
        
        Public Overloads Sub CallAppActivateAsync(ByVal CDKey As String, ByVal Vorname As String, ByVal Nachname As String, ByVal Organisation As String, ByVal AppID As Integer, ByVal IPAdresse As String, ByVal Hostname As String, ByVal MaschineCode As String, ByVal MACAdresse As String, ByVal CPUID As String, ByVal userState As Object)
            If (Me.CallAppActivateOperationCompleted Is Nothing) Then
                Me.CallAppActivateOperationCompleted = AddressOf Me.OnCallAppActivateOperationCompleted
            End If
            ' The same method-name lookup applies to InvokeAsync, so this string must also stay
            ' CallAppActivate rather than the wire name.
            Me.InvokeAsync("CallAppActivate", New Object() {CDKey, Vorname, Nachname, Organisation, AppID, IPAdresse, Hostname, MaschineCode, MACAdresse, CPUID}, Me.CallAppActivateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Fires CallAppActivateCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnCallAppActivateOperationCompleted(ByVal arg As Object)
            If (Not (Me.CallAppActivateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CallAppActivateCompleted(Me, New CallAppActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending async call registered with this userState; its completion handler
        ''' then reports Cancelled as True, and reading Result throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False here instead of reaching the Uri constructor, which
            ' would throw on it.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes this constructor throw, and the exception
            ' leaves the class constructor or the Url setter that called it.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case, so LOCALHOST also matches.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed outcome of ImportLicenseDataAsync: keeps the raw result array next to the error,
    ''' cancelled flag and user state held by the base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ImportLicenseDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values from the response; element 0 is the returned string.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws instead of returning when the call failed (the error wrapped in a
                ' TargetInvocationException) or was cancelled (an InvalidOperationException), so
                ' results is indexed only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed outcome of GetLicenseDataAsync, built the same way, with the license data string at
    ''' element 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLicenseDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' The same guard as ImportLicenseDataCompletedEventArgs: a failed or cancelled
                ' call throws before the array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed outcome of AppActivateExAsync; element 0 of the raw results holds the Boolean answer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AppActivateExCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws for failed or cancelled calls, so a False result always means the service
                ' itself answered False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed outcome of CallAppActivateAsync, filled from the AppActivateResult element of the
    ''' response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CallAppActivateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Guards against reading results from a failed or cancelled call, as in the other
                ' event-argument classes.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
