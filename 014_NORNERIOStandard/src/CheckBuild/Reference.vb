' Talks to a remote SOAP web service over HTTP, exposing each of its six operations both as a
' blocking call and as an event-based asynchronous call. Blocking methods pass their arguments, in
' parameter order, to the base Invoke and cast the first element of the returned array to the
' declared return type, which Option Strict forces to be explicit. Each asynchronous method lazily
' caches one callback delegate and hands it to InvokeAsync with an optional userState; when the
' call finishes, that callback raises the matching public event, wrapping the outcome in a typed
' event-args class declared lower in the file. The shadowed Url and UseDefaultCredentials
' properties share one flag, so credentials switched on automatically for a localhost endpoint are
' switched off again when the URL moves elsewhere, unless the caller chose them.
Option Strict On
Option Explicit On


Namespace CheckBuild
    
    ''' <summary>
    ''' Each string passed to Invoke or InvokeAsync must equal the name of a method on this class
    ''' that carries SoapDocumentMethodAttribute, because the base class finds the message layout
    ''' (action, namespaces, literal use, wrapped parameters) by that name; renaming a method
    ''' without changing its Invoke string, or the reverse, breaks the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="CheckBuildSoap", [Namespace]:="https://service.buildtracker.example/CheckBuild.asmx")>  _
    Public Class CheckBuild
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One cached completion callback per operation; each stays Nothing until the first
        ''' asynchronous call of that operation and is then reused by every later call of it.
        ''' </summary>
        Private BeginBuildOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetChangeLogItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNightlyBuildVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetNightlyBuildVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CommitBuildOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendToMattermostOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while the constructor's automatic localhost choice of UseDefaultCredentials
        ''' is still in force; that is the only state in which the Url setter will turn credentials
        ''' back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from the application's settings and decides the initial credential
        ''' mode from it; a relative or malformed URL in the settings makes the Uri constructor
        ''' inside IsLocalFileSystemWebService throw, so construction fails.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' Assigned through the shadowed Url property, so its setter runs its credential check
            ' before the base URL is stored.
            Me.Url = My.MySettings.Default.AK_Standard_Components_CheckBuild_CheckBuild
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowed setter, which marks the choice as explicit; the next
                ' line must come after this one to mark it automatic again, or a later move to a
                ' non-local URL would leave default credentials on.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credentials are treated as already decided, so no
                ' later Url change will alter them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows rather than Overrides: code holding this proxy as a SoapHttpClientProtocol calls
        ''' the base property directly and skips the credential logic below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: old URL on localhost port 5000 with the flag false, new URL on another
                ' host, so credentials go off; a new URL on localhost port 8080 leaves them on,
                ' and once the flag is true nothing changes here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Uses MyBase so the flag stays false; going through Me would mark this
                    ' automatic reset as a caller choice.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here, even of the current value, makes the choice explicit and stops the
        ''' Url setter from ever changing it.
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
        ''' Raised only for calls started with the matching Async method, never for blocking calls;
        ''' each event's args type carries the typed Result described with that class.
        ''' </summary>
        Public Event BeginBuildCompleted As BeginBuildCompletedEventHandler
        
        Public Event GetChangeLogItemsCompleted As GetChangeLogItemsCompletedEventHandler
        
        Public Event GetNightlyBuildVersionCompleted As GetNightlyBuildVersionCompletedEventHandler
        
        Public Event SetNightlyBuildVersionCompleted As SetNightlyBuildVersionCompletedEventHandler
        
        Public Event CommitBuildCompleted As CommitBuildCompletedEventHandler
        
        Public Event SendToMattermostCompleted As SendToMattermostCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.buildtracker.example/CheckBuild.asmx/BeginBuild", RequestNamespace:="https://service.buildtracker.example/CheckBuild.asmx", ResponseNamespace:="https://service.buildtracker.example/CheckBuild.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BeginBuild(ByVal Computer As String, ByVal Username As String) As String
            ' The array order must match the remote operation's parameter order; results(0) holds
            ' the single return value, cast to String.
            Dim results() As Object = Me.Invoke("BeginBuild", New Object() {Computer, Username})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so every call started through this overload shares the same
        ''' key for CancelAsync and for matching results to calls.
        ''' </summary>
        Public Overloads Sub BeginBuildAsync(ByVal Computer As String, ByVal Username As String)
            Me.BeginBuildAsync(Computer, Username, Nothing)
        End Sub
        
        Public Overloads Sub BeginBuildAsync(ByVal Computer As String, ByVal Username As String, ByVal userState As Object)
            ' The delegate is created on first use only and then reused, so repeated calls do not
            ' allocate a new one each time.
            If (Me.BeginBuildOperationCompleted Is Nothing) Then
                Me.BeginBuildOperationCompleted = AddressOf Me.OnBeginBuildOperationCompleted
            End If
            Me.InvokeAsync("BeginBuild", New Object() {Computer, Username}, Me.BeginBuildOperationCompleted, userState)
        End Sub
        
        Private Sub OnBeginBuildOperationCompleted(ByVal arg As Object)
            ' BeginBuildCompletedEvent is the backing field Visual Basic creates for the event;
            ' when no handler is attached the result of the call is dropped without being read.
            If (Not (Me.BeginBuildCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The base Results array is handed over unread; any error or cancellation surfaces
                ' only when a handler reads Result.
                RaiseEvent BeginBuildCompleted(Me, New BeginBuildCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.buildtracker.example/CheckBuild.asmx/GetChangeLogItems", RequestNamespace:="https://service.buildtracker.example/CheckBuild.asmx", ResponseNamespace:="https://service.buildtracker.example/CheckBuild.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetChangeLogItems(ByVal Version As String) As String()
            ' The service's answer is cast straight to a String array, so the element type must
            ' match exactly under Option Strict.
            Dim results() As Object = Me.Invoke("GetChangeLogItems", New Object() {Version})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetChangeLogItemsAsync(ByVal Version As String)
            Me.GetChangeLogItemsAsync(Version, Nothing)
        End Sub
        
        Public Overloads Sub GetChangeLogItemsAsync(ByVal Version As String, ByVal userState As Object)
            If (Me.GetChangeLogItemsOperationCompleted Is Nothing) Then
                Me.GetChangeLogItemsOperationCompleted = AddressOf Me.OnGetChangeLogItemsOperationCompleted
            End If
            Me.InvokeAsync("GetChangeLogItems", New Object() {Version}, Me.GetChangeLogItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetChangeLogItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetChangeLogItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetChangeLogItemsCompleted(Me, New GetChangeLogItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.buildtracker.example/CheckBuild.asmx/GetNightlyBuildVersion", RequestNamespace:="https://service.buildtracker.example/CheckBuild.asmx", ResponseNamespace:="https://service.buildtracker.example/CheckBuild.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNightlyBuildVersion(ByVal ID_NighlyBuild As Integer) As String
            ' ID_NighlyBuild is sent as an integer element; the parameter name, spelling included,
            ' is what the wrapped request uses for that element.
            Dim results() As Object = Me.Invoke("GetNightlyBuildVersion", New Object() {ID_NighlyBuild})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetNightlyBuildVersionAsync(ByVal ID_NighlyBuild As Integer)
            Me.GetNightlyBuildVersionAsync(ID_NighlyBuild, Nothing)
        End Sub
        
        Public Overloads Sub GetNightlyBuildVersionAsync(ByVal ID_NighlyBuild As Integer, ByVal userState As Object)
            If (Me.GetNightlyBuildVersionOperationCompleted Is Nothing) Then
                Me.GetNightlyBuildVersionOperationCompleted = AddressOf Me.OnGetNightlyBuildVersionOperationCompleted
            End If
            Me.InvokeAsync("GetNightlyBuildVersion", New Object() {ID_NighlyBuild}, Me.GetNightlyBuildVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNightlyBuildVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNightlyBuildVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNightlyBuildVersionCompleted(Me, New GetNightlyBuildVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.buildtracker.example/CheckBuild.asmx/SetNightlyBuildVersion", RequestNamespace:="https://service.buildtracker.example/CheckBuild.asmx", ResponseNamespace:="https://service.buildtracker.example/CheckBuild.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetNightlyBuildVersion(ByVal ID_NighlyBuild As Integer, ByVal NewVersion As String) As Boolean
            Dim results() As Object = Me.Invoke("SetNightlyBuildVersion", New Object() {ID_NighlyBuild, NewVersion})
            ' Cast to Boolean from the first result element; the value's meaning is defined by the
            ' service.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SetNightlyBuildVersionAsync(ByVal ID_NighlyBuild As Integer, ByVal NewVersion As String)
            Me.SetNightlyBuildVersionAsync(ID_NighlyBuild, NewVersion, Nothing)
        End Sub
        
        Public Overloads Sub SetNightlyBuildVersionAsync(ByVal ID_NighlyBuild As Integer, ByVal NewVersion As String, ByVal userState As Object)
            If (Me.SetNightlyBuildVersionOperationCompleted Is Nothing) Then
                Me.SetNightlyBuildVersionOperationCompleted = AddressOf Me.OnSetNightlyBuildVersionOperationCompleted
            End If
            Me.InvokeAsync("SetNightlyBuildVersion", New Object() {ID_NighlyBuild, NewVersion}, Me.SetNightlyBuildVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetNightlyBuildVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetNightlyBuildVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetNightlyBuildVersionCompleted(Me, New SetNightlyBuildVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.buildtracker.example/CheckBuild.asmx/CommitBuild", RequestNamespace:="https://service.buildtracker.example/CheckBuild.asmx", ResponseNamespace:="https://service.buildtracker.example/CheckBuild.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CommitBuild(ByVal Computer As String, ByVal Username As String) As Boolean
            ' Takes the same two arguments, in the same order, as BeginBuild and returns the
            ' service's Boolean answer.
            Dim results() As Object = Me.Invoke("CommitBuild", New Object() {Computer, Username})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CommitBuildAsync(ByVal Computer As String, ByVal Username As String)
            Me.CommitBuildAsync(Computer, Username, Nothing)
        End Sub
        
        Public Overloads Sub CommitBuildAsync(ByVal Computer As String, ByVal Username As String, ByVal userState As Object)
            If (Me.CommitBuildOperationCompleted Is Nothing) Then
                Me.CommitBuildOperationCompleted = AddressOf Me.OnCommitBuildOperationCompleted
            End If
            Me.InvokeAsync("CommitBuild", New Object() {Computer, Username}, Me.CommitBuildOperationCompleted, userState)
        End Sub
        
        Private Sub OnCommitBuildOperationCompleted(ByVal arg As Object)
            If (Not (Me.CommitBuildCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CommitBuildCompleted(Me, New CommitBuildCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.buildtracker.example/CheckBuild.asmx/SendToMattermost", RequestNamespace:="https://service.buildtracker.example/CheckBuild.asmx", ResponseNamespace:="https://service.buildtracker.example/CheckBuild.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendToMattermost(ByVal Title As String, ByVal Msg As String)
            ' The operation has no return value, so the array Invoke returns is not read; a fault
            ' from the service still propagates as an exception.
            Me.Invoke("SendToMattermost", New Object() {Title, Msg})
        End Sub
        
        Public Overloads Sub SendToMattermostAsync(ByVal Title As String, ByVal Msg As String)
            Me.SendToMattermostAsync(Title, Msg, Nothing)
        End Sub
        
        Public Overloads Sub SendToMattermostAsync(ByVal Title As String, ByVal Msg As String, ByVal userState As Object)
            If (Me.SendToMattermostOperationCompleted Is Nothing) Then
                Me.SendToMattermostOperationCompleted = AddressOf Me.OnSendToMattermostOperationCompleted
            End If
            Me.InvokeAsync("SendToMattermost", New Object() {Title, Msg}, Me.SendToMattermostOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendToMattermostOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendToMattermostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Uses the plain AsyncCompletedEventArgs because there is no result to expose;
                ' handlers can inspect only Error, Cancelled and UserState.
                RaiseEvent SendToMattermostCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call started with this userState; calls started through
        ''' the overloads without userState all use Nothing.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for an absolute URL whose host is localhost, compared ignoring case, and whose
        ''' port is 1024 or higher; Nothing returns false before any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes this constructor throw, and the exception
            ' reaches whoever set the URL.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: localhost on port 8080 gives true; localhost with no port given uses the
            ' scheme default, 80 for http, so it gives false; any other host gives false at any
            ' port.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous BeginBuild call; the base class holds Error,
    ''' Cancelled and UserState, and this class adds the String result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class BeginBuildCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the base class's result array as passed in; only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, here the proxy's completion callback, can create
        ''' these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws before any cast if the call failed or was cancelled, so handlers should
                ' check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous GetChangeLogItems call, exposing the String array the
    ''' service returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetChangeLogItemsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String()
            Get
                ' Rethrows a failure or cancellation instead of returning an array, so Result is
                ' only reachable after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous GetNightlyBuildVersion call, exposing its String
    ''' result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetNightlyBuildVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Same rule as the other args classes: an error or cancellation is thrown here
                ' before the first result element is cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous SetNightlyBuildVersion call, exposing its Boolean
    ''' result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SetNightlyBuildVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast happens only after a successful call; on success the first element is
                ' expected to be a Boolean.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous CommitBuild call, exposing its Boolean result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CommitBuildCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Reading Result after a failed or cancelled call throws rather than returning
                ' False, so False here always means the service itself answered False.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
End Namespace
