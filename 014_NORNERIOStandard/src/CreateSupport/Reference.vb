' Wraps a SOAP support service as a client proxy. Each remote operation has a blocking method that
' sends its arguments through Invoke and casts the first returned value, and a pair of Async
' overloads that start the same call through InvokeAsync. When an async call ends, a private
' handler wraps the library's InvokeCompletedEventArgs in an operation-specific args object and
' raises the matching public event, whose Result property rethrows any error or cancellation
' before casting. The endpoint comes from application settings, and the Url and
' UseDefaultCredentials overrides share one flag, so credentials switched on for a localhost
' endpoint are dropped when the address moves elsewhere, unless a caller set them.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CreateSupport
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SupportSoap", [Namespace]:="https://service.example/CreateSupport_V4.asmx")>  _
    Partial Public Class Support
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks, one per operation. Each is created on the first Async call and
        ''' reused by every later call, so all in-flight calls of one operation share a single
        ''' delegate and are told apart only by their userState.
        ''' </summary>
        Private GetSupportGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateSupportOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendErrorLogsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendStartLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials have been chosen on purpose, either by a caller through the
        ''' UseDefaultCredentials property or by the constructor for a non-local endpoint. While it
        ''' stays False, the Url setter may switch default credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run before Url is assigned, because the assignment below
            ' goes through this class's shadowing setter and reads MyBase.Url.
            MyBase.New
            ' Assigning through Me.Url rather than MyBase.Url runs the setter's credential check.
            ' At this point the flag is still False, so only the endpoint's own locality decides
            ' the next step.
            Me.Url = My.MySettings.Default.AK_Standard_Components_CreateSupport_Support
            ' A localhost endpoint on port 1024 or higher gets default credentials, but the flag
            ' stays False, so moving later to a remote address undoes this automatic choice. Any
            ' other address marks the choice as made, and default credentials stay off.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base property so that a change of address can undo credentials that were
        ''' switched on automatically for a local endpoint.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly instead of the shadowing one, so the flag
                    ' stays False and a later move back to localhost is still handled as
                    ' automatic.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored whether or not credentials changed. Nothing here validates the new
                ' address; that happens only when a call is made or the next assignment parses it.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any caller assignment, True or False, is recorded as
        ''' deliberate and the Url setter no longer overrides it.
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
        
        '''<remarks/>
        Public Event GetSupportGroupsCompleted As GetSupportGroupsCompletedEventHandler
        
        '''<remarks/>
        Public Event CreateSupportCompleted As CreateSupportCompletedEventHandler
        
        '''<remarks/>
        Public Event SendErrorLogsCompleted As SendErrorLogsCompletedEventHandler
        
        '''<remarks/>
        Public Event SendStartLogCompleted As SendStartLogCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/CreateSupport_V4.asmx/GetSupportGroups", RequestNamespace:="https://service.example/CreateSupport_V4.asmx", ResponseNamespace:="https://service.example/CreateSupport_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSupportGroups(ByVal ID_Software As Integer) As System.Data.DataSet
            ' The argument array must keep the order of the service's parameters, because Invoke
            ' serializes it by position under the operation name given in the attribute. The
            ' reply's return value comes back as element 0.
            Dim results() As Object = Me.Invoke("GetSupportGroups", New Object() {ID_Software})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSupportGroupsAsync(ByVal ID_Software As Integer)
            Me.GetSupportGroupsAsync(ID_Software, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSupportGroupsAsync(ByVal ID_Software As Integer, ByVal userState As Object)
            ' Lazy creation of the callback keeps one delegate per proxy instance instead of
            ' allocating one per call.
            If (Me.GetSupportGroupsOperationCompleted Is Nothing) Then
                Me.GetSupportGroupsOperationCompleted = AddressOf Me.OnGetSupportGroupsOperationCompleted
            End If
            ' Returns without waiting. The stored callback later receives an
            ' InvokeCompletedEventArgs that carries results, error, cancellation and the userState
            ' given here.
            Me.InvokeAsync("GetSupportGroups", New Object() {ID_Software}, Me.GetSupportGroupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSupportGroupsOperationCompleted(ByVal arg As Object)
            ' Reads the event's hidden backing field, which Visual Basic names with the suffix
            ' Event. When no handler is attached, the completion is dropped without building an
            ' args object.
            If (Not (Me.GetSupportGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are passed on even when the call failed or was cancelled. Reading Result
                ' on the new args object is what turns those cases into exceptions.
                RaiseEvent GetSupportGroupsCompleted(Me, New GetSupportGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/CreateSupport_V4.asmx/CreateSupport", RequestNamespace:="https://service.example/CreateSupport_V4.asmx", ResponseNamespace:="https://service.example/CreateSupport_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateSupport(ByVal ID_Edition As Integer, ByVal ID_SupportGroup As Integer, ByVal Thema As String, ByVal Anfrage As String, ByVal SenderName As String, ByVal SenderMail As String, ByVal SupportDataString As String, ByVal FileStreamString As String) As Boolean
            ' Eight arguments are sent positionally in the same order as the signature. Reordering
            ' parameters here without changing the service breaks the request.
            Dim results() As Object = Me.Invoke("CreateSupport", New Object() {ID_Edition, ID_SupportGroup, Thema, Anfrage, SenderName, SenderMail, SupportDataString, FileStreamString})
            ' CType unboxes element 0. A reply without a usable Boolean would fail at this cast
            ' rather than return False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateSupportAsync(ByVal ID_Edition As Integer, ByVal ID_SupportGroup As Integer, ByVal Thema As String, ByVal Anfrage As String, ByVal SenderName As String, ByVal SenderMail As String, ByVal SupportDataString As String, ByVal FileStreamString As String)
            Me.CreateSupportAsync(ID_Edition, ID_SupportGroup, Thema, Anfrage, SenderName, SenderMail, SupportDataString, FileStreamString, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateSupportAsync(ByVal ID_Edition As Integer, ByVal ID_SupportGroup As Integer, ByVal Thema As String, ByVal Anfrage As String, ByVal SenderName As String, ByVal SenderMail As String, ByVal SupportDataString As String, ByVal FileStreamString As String, ByVal userState As Object)
            ' Same lazy one-time setup as the other operations; see GetSupportGroupsAsync.
            If (Me.CreateSupportOperationCompleted Is Nothing) Then
                Me.CreateSupportOperationCompleted = AddressOf Me.OnCreateSupportOperationCompleted
            End If
            ' The argument array must match the synchronous CreateSupport array element for
            ' element, since both target the same remote operation.
            Me.InvokeAsync("CreateSupport", New Object() {ID_Edition, ID_SupportGroup, Thema, Anfrage, SenderName, SenderMail, SupportDataString, FileStreamString}, Me.CreateSupportOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateSupportOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateSupportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateSupportCompleted(Me, New CreateSupportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/CreateSupport_V4.asmx/SendErrorLogs", RequestNamespace:="https://service.example/CreateSupport_V4.asmx", ResponseNamespace:="https://service.example/CreateSupport_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendErrorLogs(ByVal ErrorLogs As System.Data.DataTable) As Boolean
            ' The DataTable goes to Invoke as one argument, and XML serialization of the table
            ' happens inside the base class.
            Dim results() As Object = Me.Invoke("SendErrorLogs", New Object() {ErrorLogs})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendErrorLogsAsync(ByVal ErrorLogs As System.Data.DataTable)
            Me.SendErrorLogsAsync(ErrorLogs, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendErrorLogsAsync(ByVal ErrorLogs As System.Data.DataTable, ByVal userState As Object)
            ' The callback is set up once, then reused by every later SendErrorLogs call on this
            ' instance.
            If (Me.SendErrorLogsOperationCompleted Is Nothing) Then
                Me.SendErrorLogsOperationCompleted = AddressOf Me.OnSendErrorLogsOperationCompleted
            End If
            Me.InvokeAsync("SendErrorLogs", New Object() {ErrorLogs}, Me.SendErrorLogsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendErrorLogsOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendErrorLogsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendErrorLogsCompleted(Me, New SendErrorLogsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/CreateSupport_V4.asmx/SendStartLog", RequestNamespace:="https://service.example/CreateSupport_V4.asmx", ResponseNamespace:="https://service.example/CreateSupport_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendStartLog(ByVal Application As String, ByVal WebIP As String, ByVal HostName As String, ByVal UserName As String, ByVal BetriebsSystem As String, ByVal Speicher As String, ByVal CPU As String, ByVal CPUCount As String, ByVal ApplicationVersion As String, ByVal Edition As String, ByVal Aktiviert As Boolean, ByVal CDKey As String, ByVal Domain As String, ByVal TimeLeft As Integer, ByVal DSAnzahl As Integer, ByVal CPUID As String, ByVal SWID As String, ByVal Bundesland As String, ByVal RefVersion As Integer) As Boolean
            ' Nineteen values are sent in signature order. The Boolean and the three Integer
            ' values are boxed into the Object array, and every other value travels as a string.
            Dim results() As Object = Me.Invoke("SendStartLog", New Object() {Application, WebIP, HostName, UserName, BetriebsSystem, Speicher, CPU, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendStartLogAsync(ByVal Application As String, ByVal WebIP As String, ByVal HostName As String, ByVal UserName As String, ByVal BetriebsSystem As String, ByVal Speicher As String, ByVal CPU As String, ByVal CPUCount As String, ByVal ApplicationVersion As String, ByVal Edition As String, ByVal Aktiviert As Boolean, ByVal CDKey As String, ByVal Domain As String, ByVal TimeLeft As Integer, ByVal DSAnzahl As Integer, ByVal CPUID As String, ByVal SWID As String, ByVal Bundesland As String, ByVal RefVersion As Integer)
            Me.SendStartLogAsync(Application, WebIP, HostName, UserName, BetriebsSystem, Speicher, CPU, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendStartLogAsync(ByVal Application As String, ByVal WebIP As String, ByVal HostName As String, ByVal UserName As String, ByVal BetriebsSystem As String, ByVal Speicher As String, ByVal CPU As String, ByVal CPUCount As String, ByVal ApplicationVersion As String, ByVal Edition As String, ByVal Aktiviert As Boolean, ByVal CDKey As String, ByVal Domain As String, ByVal TimeLeft As Integer, ByVal DSAnzahl As Integer, ByVal CPUID As String, ByVal SWID As String, ByVal Bundesland As String, ByVal RefVersion As Integer, ByVal userState As Object)
            If (Me.SendStartLogOperationCompleted Is Nothing) Then
                Me.SendStartLogOperationCompleted = AddressOf Me.OnSendStartLogOperationCompleted
            End If
            ' The same nineteen values, in the same order as the blocking call, followed by the
            ' state that identifies this call in the completion event and in CancelAsync.
            Me.InvokeAsync("SendStartLog", New Object() {Application, WebIP, HostName, UserName, BetriebsSystem, Speicher, CPU, CPUCount, ApplicationVersion, Edition, Aktiviert, CDKey, Domain, TimeLeft, DSAnzahl, CPUID, SWID, Bundesland, RefVersion}, Me.SendStartLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendStartLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendStartLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendStartLogCompleted(Me, New SendStartLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which cancels the pending call started with the same
            ' userState object. The completion event then reports Cancelled, and reading Result
            ' throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an address counts as a local service for the credential logic. Null
        ''' gives False. A string that is not an absolute URI makes the Uri constructor throw
        ''' instead of returning.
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub GetSupportGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As GetSupportGroupsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class GetSupportGroupsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values from the service call. Element 0 holds the operation's return value, and it
        ''' is read only through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion handler, can
        ''' create these objects. The base class keeps the exception, cancellation flag and
        ''' userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws when the call failed or was cancelled, so the cast below runs only after
                ' a successful reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub CreateSupportCompletedEventHandler(ByVal sender As Object, ByVal e As CreateSupportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class CreateSupportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results of a CreateSupport call, of which only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws first for a failed or cancelled call, so reading Result never returns a
                ' default False for those cases.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub SendErrorLogsCompletedEventHandler(ByVal sender As Object, ByVal e As SendErrorLogsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class SendErrorLogsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results of a SendErrorLogs call, of which only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows the stored error or signals cancellation before the Boolean is unboxed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>  _
    Public Delegate Sub SendStartLogCompletedEventHandler(ByVal sender As Object, ByVal e As SendStartLogCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class SendStartLogCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results of a SendStartLog call, of which only element 0 is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Same guard as the other completed-args classes: an error or cancellation
                ' surfaces here as an exception instead of a cast result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
