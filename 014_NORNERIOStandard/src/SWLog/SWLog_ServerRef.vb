' Calls a remote SOAP logging service over HTTP and exposes three operations, LogData, LogError
' and LogStart. Each operation has a blocking function that returns the server's Boolean reply,
' and an Async pair that reports back through a matching Completed event. A blocking call passes
' its arguments in declared order to the inherited Invoke and reads the Boolean from the first
' result slot. An Async call hands the same arguments to InvokeAsync with a cached callback, which
' wraps the outcome in a per-operation event-args class. The endpoint comes from application
' settings, and the Url and UseDefaultCredentials properties share a flag that decides whether
' default credentials are dropped when the endpoint leaves a local address.
Imports System
Imports System.Web.Services.Protocols
Imports System.Diagnostics
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Xml.Serialization
Imports System.ComponentModel.Design


Namespace SWLog
    ''' <summary>
    ''' Client for the service binding: the inherited SoapHttpClientProtocol does the HTTP and SOAP
    ''' work, while this class supplies operation names, argument arrays, result casts and event
    ''' wiring.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SWLogSoap", [Namespace]:="http://service.logserver.example/SWLog.asmx")>  _
    Public Class SWLog
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Callback passed to InvokeAsync for LogData; it stays Nothing until the first
        ''' LogDataAsync call and is then reused, so the delegate is built only once.
        ''' </summary>
        Private LogDataOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Lazily built completion callback for LogError, reused across calls like the LogData one.
        ''' </summary>
        Private LogErrorOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Lazily built completion callback for LogStart, reused across calls like the LogData one.
        ''' </summary>
        Private LogStartOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once a caller assigned UseDefaultCredentials or the initial endpoint was not local;
        ''' while False, moving Url from a local endpoint to a non-local one switches default
        ''' credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Reads the endpoint from settings through the shadowed Url setter. For a local endpoint
        ''' it turns default credentials on and then clears the flag, which has to come second
        ''' because the UseDefaultCredentials setter always sets the flag to True.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.AK_Standard_Components_SWLog_SWLog
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base property so that changing the endpoint can adjust credentials before
        ''' the new address is stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are switched off only when all three hold: the current base
                ' URL is local, no caller set credentials, and the new value is not local.
                ' Example: a proxy whose initial endpoint is localhost on port 8080 and is then
                ' repointed to another host stops sending default credentials, unless
                ' UseDefaultCredentials was assigned first.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored after the check because the check needs the old address.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment, even of the current value, marks credentials as chosen by the caller, so
        ''' later Url changes leave them alone.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' These events are raised from the completion callbacks only while a handler is attached;
        ''' handlers read the Boolean reply through e.Result.
        ''' </summary>
        Public Event LogDataCompleted As LogDataCompletedEventHandler

        Public Event LogErrorCompleted As LogErrorCompletedEventHandler

        Public Event LogStartCompleted As LogStartCompletedEventHandler

        ''' <summary>
        ''' Sends LogData with no arguments and blocks until the reply arrives. Invoke looks the
        ''' operation up by the name string, so it must match this method's name, and the first
        ''' element of the returned array is the Boolean reply; a SOAP fault or transport failure
        ''' surfaces as an exception rather than as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.logserver.example/SWLog.asmx/LogData", RequestNamespace:="http://service.logserver.example/SWLog.asmx", ResponseNamespace:="http://service.logserver.example/SWLog.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogData() As Boolean
            ' The array is empty because the operation takes no parameters.
            Dim results() As Object = Me.Invoke("LogData", New Object(-1) {})
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Starts the call with no caller token, so the outcome arrives only through
        ''' LogDataCompleted.
        ''' </summary>
        Public Overloads Sub LogDataAsync()
            Me.LogDataAsync(Nothing)
        End Sub

        ''' <summary>
        ''' userState comes back unchanged as e.UserState and is the token that CancelAsync takes to
        ''' cancel this call.
        ''' </summary>
        Public Overloads Sub LogDataAsync(ByVal userState As Object)
            If (Me.LogDataOperationCompleted Is Nothing) Then
                Me.LogDataOperationCompleted = AddressOf Me.OnLogDataOperationCompleted
            End If
            Me.InvokeAsync("LogData", New Object(-1) {}, Me.LogDataOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when InvokeAsync finishes. With no subscribers it returns without touching arg;
        ''' otherwise it copies results, error, cancel flag and user state into
        ''' LogDataCompletedEventArgs.
        ''' </summary>
        Private Sub OnLogDataOperationCompleted(ByVal arg As Object)
            ' LogDataCompletedEvent is the backing field Visual Basic creates for the event, and
            ' it is Nothing while no handler is attached.
            If (Not (Me.LogDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogDataCompleted(Me, New LogDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one error record as ten strings. Invoke maps the array by position, so its order
        ''' must match the parameter list. Returns the server's Boolean reply from the first result
        ''' slot.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.logserver.example/SWLog.asmx/LogError", RequestNamespace:="http://service.logserver.example/SWLog.asmx", ResponseNamespace:="http://service.logserver.example/SWLog.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogError(ByVal AssemblyInfo As String, ByVal AssemblyName As String, ByVal AssemblyNamespace As String, ByVal ExceptionSource As String, ByVal [Exception] As String, ByVal MethodName As String, ByVal AppVersion As String, ByVal AppName As String, ByVal UserName As String, ByVal DomainUserName As String) As Boolean
            Dim results() As Object = Me.Invoke("LogError", New Object() {AssemblyInfo, AssemblyName, AssemblyNamespace, ExceptionSource, [Exception], MethodName, AppVersion, AppName, UserName, DomainUserName})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub LogErrorAsync(ByVal AssemblyInfo As String, ByVal AssemblyName As String, ByVal AssemblyNamespace As String, ByVal ExceptionSource As String, ByVal [Exception] As String, ByVal MethodName As String, ByVal AppVersion As String, ByVal AppName As String, ByVal UserName As String, ByVal DomainUserName As String)
            Me.LogErrorAsync(AssemblyInfo, AssemblyName, AssemblyNamespace, ExceptionSource, [Exception], MethodName, AppVersion, AppName, UserName, DomainUserName, Nothing)
        End Sub

        ''' <summary>
        ''' Follows the same path as LogDataAsync: the callback is built once, then the same
        ''' ten-element array is queued with the caller's token.
        ''' </summary>
        Public Overloads Sub LogErrorAsync(ByVal AssemblyInfo As String, ByVal AssemblyName As String, ByVal AssemblyNamespace As String, ByVal ExceptionSource As String, ByVal [Exception] As String, ByVal MethodName As String, ByVal AppVersion As String, ByVal AppName As String, ByVal UserName As String, ByVal DomainUserName As String, ByVal userState As Object)
            If (Me.LogErrorOperationCompleted Is Nothing) Then
                Me.LogErrorOperationCompleted = AddressOf Me.OnLogErrorOperationCompleted
            End If
            Me.InvokeAsync("LogError", New Object() {AssemblyInfo, AssemblyName, AssemblyNamespace, ExceptionSource, [Exception], MethodName, AppVersion, AppName, UserName, DomainUserName}, Me.LogErrorOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the InvokeAsync outcome for LogErrorCompleted, and only when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnLogErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogErrorCompleted(Me, New LogErrorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends nineteen values, mostly strings plus the Boolean Aktiviert and the Integers
        ''' TimeLeft, DSAnzahl and RefVersion. Each value keeps its own type in the array and is
        ''' serialized by position, so adding or reordering a parameter means editing the array here
        ''' and in LogStartAsync alike.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.logserver.example/SWLog.asmx/LogStart", RequestNamespace:="http://service.logserver.example/SWLog.asmx", ResponseNamespace:="http://service.logserver.example/SWLog.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LogStart(ByVal Application As String, ByVal WebIP As String, ByVal HostName As String, ByVal UserName As String, ByVal BetriebsSystem As String, ByVal Speicher As String, ByVal CPU As String, ByVal CPUCount As String, ByVal ApplicationVersion As String, ByVal Edition As String, ByVal Aktiviert As Boolean, ByVal CDKey As String, ByVal Domain As String, ByVal TimeLeft As Integer, ByVal DSAnzahl As Integer, ByVal CPUID As String, ByVal SWID As String, ByVal Bundesland As String, ByVal RefVersion As Integer) As Boolean
            Dim results() As Object = Me.Invoke("LogStart", New Object() {Application, WebIP, HostName, UserName, BetriebsSystem, Speicher, CPU, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub LogStartAsync(ByVal Application As String, ByVal WebIP As String, ByVal HostName As String, ByVal UserName As String, ByVal BetriebsSystem As String, ByVal Speicher As String, ByVal CPU As String, ByVal CPUCount As String, ByVal ApplicationVersion As String, ByVal Edition As String, ByVal Aktiviert As Boolean, ByVal CDKey As String, ByVal Domain As String, ByVal TimeLeft As Integer, ByVal DSAnzahl As Integer, ByVal CPUID As String, ByVal SWID As String, ByVal Bundesland As String, ByVal RefVersion As Integer)
            Me.LogStartAsync(Application, WebIP, HostName, UserName, BetriebsSystem, Speicher, CPU, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion, Nothing)
        End Sub

        ''' <summary>
        ''' Builds the callback once, then queues the same nineteen-element array with the caller's
        ''' token.
        ''' </summary>
        Public Overloads Sub LogStartAsync(ByVal Application As String, ByVal WebIP As String, ByVal HostName As String, ByVal UserName As String, ByVal BetriebsSystem As String, ByVal Speicher As String, ByVal CPU As String, ByVal CPUCount As String, ByVal ApplicationVersion As String, ByVal Edition As String, ByVal Aktiviert As Boolean, ByVal CDKey As String, ByVal Domain As String, ByVal TimeLeft As Integer, ByVal DSAnzahl As Integer, ByVal CPUID As String, ByVal SWID As String, ByVal Bundesland As String, ByVal RefVersion As Integer, ByVal userState As Object)
            If (Me.LogStartOperationCompleted Is Nothing) Then
                Me.LogStartOperationCompleted = AddressOf Me.OnLogStartOperationCompleted
            End If
            Me.InvokeAsync("LogStart", New Object() {Application, WebIP, HostName, UserName, BetriebsSystem, Speicher, CPU, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion}, Me.LogStartOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the InvokeAsync outcome for LogStartCompleted, and only when a handler is
        ''' attached.
        ''' </summary>
        Private Sub OnLogStartOperationCompleted(ByVal arg As Object)
            If (Not (Me.LogStartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LogStartCompleted(Me, New LogStartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base class; pass the same userState that was given to one of the Async
        ''' methods to identify the call.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Treats a URL as local when its host is localhost in any letter case and its port is 1024
        ''' or higher; a missing URL counts as not local. Example: host LocalHost on port 8080 gives
        ''' True, the same host on default port 80 gives False, and a string that is not an absolute
        ''' URI makes the Uri constructor throw.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Handler signature for LogDataCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub LogDataCompletedEventHandler(ByVal sender As Object, ByVal e As LogDataCompletedEventArgs)

    ''' <summary>
    ''' Carries the outcome of one LogDataAsync call; the base class holds Error, Cancelled and
    ''' UserState, and this class keeps the raw reply array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LogDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Reply values from InvokeAsync; element 0 holds the Boolean reply when the call
        ''' succeeded.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' RaiseExceptionIfNecessary throws when the call failed or was cancelled, so check Error
        ''' or Cancelled before reading Result.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for LogErrorCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub LogErrorCompletedEventHandler(ByVal sender As Object, ByVal e As LogErrorCompletedEventArgs)

    ''' <summary>
    ''' Same shape as LogDataCompletedEventArgs, filled by the LogError completion callback.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LogErrorCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Throws through RaiseExceptionIfNecessary on failure or cancellation; otherwise returns
        ''' element 0 as Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for LogStartCompleted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub LogStartCompletedEventHandler(ByVal sender As Object, ByVal e As LogStartCompletedEventArgs)

    ''' <summary>
    ''' Same shape as LogDataCompletedEventArgs, filled by the LogStart completion callback.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class LogStartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Throws through RaiseExceptionIfNecessary on failure or cancellation; otherwise returns
        ''' element 0 as Boolean.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
