' Wraps a SOAP web service so it can be called over HTTP, giving each remote operation a blocking
' function and an event-based asynchronous pair, all built on SoapHttpClientProtocol. A blocking
' call does three things. It packs its arguments into an object array in declared parameter order,
' passes that array to Invoke under the operation's name, and casts element 0 of the returned
' array to the declared result type. An asynchronous call caches a SendOrPostCallback in a
' per-operation field on first use and hands it, with the caller's userState, to InvokeAsync; that
' callback then turns the InvokeCompletedEventArgs into a typed completed event. The constructor
' reads the endpoint from application settings. The shadowed Url and UseDefaultCredentials
' properties share one flag, so default credentials that were switched on for a localhost endpoint
' on port 1024 or higher are switched off when the URL moves to another host, unless a caller set
' them explicitly.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_Referenz
    
    ''' <summary>
    ''' The binding name and namespace given here, together with each method's SoapDocumentMethod
    ''' action and namespaces, decide the shape of every SOAP envelope, so they have to agree with
    ''' the service's description. DebuggerStepThrough makes the debugger step over these members
    ''' instead of into them. DesignerCategory "code" makes the designer open the class as code
    ''' rather than as a design surface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_ReferenzSoap", [Namespace]:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx")>  _
    Public Class MBCS_Referenz
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these SendOrPostCallback fields belongs to exactly one remote operation and
        ''' holds the completion delegate passed to InvokeAsync. It stays Nothing until the first
        ''' asynchronous call of that operation, which fills it with the matching
        ''' On...OperationCompleted method. Later calls reuse that same delegate instead of creating
        ''' a new one each time.
        ''' </summary>
        Private CanEditReferenzTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditReferenzTablesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditUserRefListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditUserRefListsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditBiotopListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditBiotopListsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditKategoriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditGroupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditBundeslaenderOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditKategorieOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanEditGroupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsAdminOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsAllowEditArtenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsAllowEditArtenExtendedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Filled only by the longer GetDataFromIDVersionAsync overload; the shorter one forwards
        ''' there, so both overloads end up sharing this one delegate.
        ''' </summary>
        Private GetDataFromIDVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataFromIDListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCountOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIDValueListFromIDVersionNotExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCheckSumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCheckSumDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCountDataTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLogDataArtenRegionenOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLogDataArtenDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetLogDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsVersionValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddSystemLogArtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetArtenImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteArtenImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSystemCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CloseMissingSpeciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddMissingSpeciesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMissingSpeciesDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on by the constructor's localhost
        ''' rule and no caller has set them since. True means the credential choice is fixed, and
        ''' the Url setter must leave it alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor has to run before Url is assigned, because the shadowed Url
            ' setter reads MyBase.Url and the base credential settings.
            MyBase.New
            ' The endpoint comes from the application settings and is read once per instance, so a
            ' later change to the setting does not move an existing proxy. Assigning through
            ' Me.Url runs the shadowed setter. Its credential reset needs the previous base URL to
            ' be a local endpoint, and an empty or Nothing previous URL fails that test, so this
            ' assignment then only stores the address.
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz
            ' A URL counts as local only when its host is localhost and its port is 1024 or above.
            ' For example, host localhost with port 8080 gives True, while localhost on port 80,
            ' or any other host, gives False.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed property, whose setter also sets
                ' useDefaultCredentialsSetExplicitly to True as a side effect.
                Me.UseDefaultCredentials = true
                ' Must come after the line above, because it undoes that side effect: the flag now
                ' records that the local-endpoint rule chose default credentials, not a caller.
                ' With the two lines swapped the flag would stay True, and the Url setter would
                ' never switch the credentials off again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the credential setting keeps the base default and the
                ' flag is set. As a result, no later Url change through the shadowed setter will
                ' touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property rather than overriding it. The credential rule in this
        ''' setter therefore runs only when the proxy is reached through a variable of this class
        ''' type; code that holds it as a SoapHttpClientProtocol sets the base Url directly and
        ''' skips the rule.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current URL is local, the flag says the
                ' credentials came from the constructor's rule, and the new URL is not local.
                ' Example: a current URL on localhost port 8080 with the flag False, and a new
                ' value on another host, switches default credentials off. Moving from localhost
                ' port 8080 to localhost port 9090 keeps them on, and any earlier explicit
                ' UseDefaultCredentials assignment leaves them untouched.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly, not Me.UseDefaultCredentials, so the flag
                    ' stays False. Nothing in this class turns default credentials back on, so
                    ' pointing the URL back at localhost afterwards leaves them off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check has to look at
                ' the old URL, which MyBase.Url still holds until this line.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadowed with the same caveat as Url: only assignments made through this class type mark
        ''' the credential choice as explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, True or False, counts as an explicit choice. After it, the Url
                ' setter never changes the credentials again for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event CanEditReferenzTableCompleted As CanEditReferenzTableCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditReferenzTablesCompleted As CanEditReferenzTablesCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditUserRefListCompleted As CanEditUserRefListCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditUserRefListsCompleted As CanEditUserRefListsCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditBiotopListCompleted As CanEditBiotopListCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditBiotopListsCompleted As CanEditBiotopListsCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditKategoriesCompleted As CanEditKategoriesCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditGroupsCompleted As CanEditGroupsCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditBundeslaenderCompleted As CanEditBundeslaenderCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditKategorieCompleted As CanEditKategorieCompletedEventHandler
        
        '''<remarks/>
        Public Event CanEditGroupCompleted As CanEditGroupCompletedEventHandler
        
        '''<remarks/>
        Public Event IsUserCompleted As IsUserCompletedEventHandler
        
        '''<remarks/>
        Public Event IsAdminCompleted As IsAdminCompletedEventHandler
        
        '''<remarks/>
        Public Event IsAllowEditArtenCompleted As IsAllowEditArtenCompletedEventHandler
        
        '''<remarks/>
        Public Event IsAllowEditArtenExtendedCompleted As IsAllowEditArtenExtendedCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDataFromIDVersionCompleted As GetDataFromIDVersionCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDataFromIDListCompleted As GetDataFromIDListCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCountCompleted As GetCountCompletedEventHandler
        
        '''<remarks/>
        Public Event GetIDValueListFromIDVersionNotExistsCompleted As GetIDValueListFromIDVersionNotExistsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCheckSumCompleted As GetCheckSumCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCheckSumDataTableCompleted As GetCheckSumDataTableCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDataTableCompleted As GetDataTableCompletedEventHandler
        
        '''<remarks/>
        Public Event GetCountDataTableCompleted As GetCountDataTableCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLogDataArtenRegionenCompleted As GetLogDataArtenRegionenCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLogDataArtenDetailsCompleted As GetLogDataArtenDetailsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetLogDataCompleted As GetLogDataCompletedEventHandler
        
        '''<remarks/>
        Public Event IsVersionValidCompleted As IsVersionValidCompletedEventHandler
        
        '''<remarks/>
        Public Event SetDataCompleted As SetDataCompletedEventHandler
        
        '''<remarks/>
        Public Event AddSystemLogArtCompleted As AddSystemLogArtCompletedEventHandler
        
        '''<remarks/>
        Public Event SetArtenImageCompleted As SetArtenImageCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteArtenImageCompleted As DeleteArtenImageCompletedEventHandler
        
        '''<remarks/>
        Public Event GetSystemCodeCompleted As GetSystemCodeCompletedEventHandler
        
        '''<remarks/>
        Public Event CloseMissingSpeciesCompleted As CloseMissingSpeciesCompletedEventHandler
        
        '''<remarks/>
        Public Event AddMissingSpeciesCompleted As AddMissingSpeciesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetMissingSpeciesDataCompleted As GetMissingSpeciesDataCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditReferenzTable", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditReferenzTable(ByVal AccessToken As String, ByVal TableName As String) As Boolean
            ' Invoke looks up this method by the name string to read its SOAP attributes and
            ' parameter names, so the string must equal the function name. The argument array is
            ' matched by position, so AccessToken comes first and TableName second. With Wrapped
            ' parameter style each argument becomes a child element named after the VB parameter,
            ' so renaming a parameter changes the message the service receives. The call blocks
            ' until a response arrives or Timeout passes, and a SOAP fault surfaces as a
            ' SoapException.
            Dim results() As Object = Me.Invoke("CanEditReferenzTable", New Object() {AccessToken, TableName})
            ' The response values come back as an object array with the return value at index 0.
            ' If that element were Nothing, CType to Boolean would yield False rather than raise
            ' an error.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditReferenzTableAsync(ByVal AccessToken As String, ByVal TableName As String)
            ' The short overload passes Nothing as userState. Calls started this way carry no
            ' userState of their own for CancelAsync or a completion handler to tell them apart.
            Me.CanEditReferenzTableAsync(AccessToken, TableName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditReferenzTableAsync(ByVal AccessToken As String, ByVal TableName As String, ByVal userState As Object)
            ' The completion delegate is created on first use and cached in its field. Every later
            ' asynchronous call of this operation hands InvokeAsync that same delegate.
            If (Me.CanEditReferenzTableOperationCompleted Is Nothing) Then
                Me.CanEditReferenzTableOperationCompleted = AddressOf Me.OnCanEditReferenzTableOperationCompleted
            End If
            ' InvokeAsync returns at once. When the exchange finishes, the cached callback is
            ' posted through the synchronization context captured at this call, so in a UI
            ' application the completed event is raised on the thread that started the call. The
            ' same method metadata as the synchronous CanEditReferenzTable is used, so the
            ' argument order must match that signature.
            Me.InvokeAsync("CanEditReferenzTable", New Object() {AccessToken, TableName}, Me.CanEditReferenzTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditReferenzTableOperationCompleted(ByVal arg As Object)
            ' VB exposes the event's delegate list as the hidden field
            ' CanEditReferenzTableCompletedEvent. Testing it first skips the cast and the
            ' allocation when nobody has subscribed; in that case the outcome, including any
            ' error, is dropped silently.
            If (Not (Me.CanEditReferenzTableCompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs built by the base class. It carries the
                ' result array, any exception, the cancelled flag and the caller's userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the whole Results array plus Error, Cancelled and
                ' UserState. Handlers should check Error and Cancelled before reading a result,
                ' because a failed or cancelled call has no usable return value.
                RaiseEvent CanEditReferenzTableCompleted(Me, New CanEditReferenzTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditReferenzTables", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditReferenzTables(ByVal AccessToken As String, ByVal TableNames() As String) As String()
            ' Sends AccessToken and then the TableNames array. With literal encoding the array is
            ' written as one TableNames element that holds a child element per entry.
            Dim results() As Object = Me.Invoke("CanEditReferenzTables", New Object() {AccessToken, TableNames})
            ' The result is cast to a String array. Unlike the Boolean calls, a Nothing at index 0
            ' stays Nothing here, so callers must test for Nothing before reading its length.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditReferenzTablesAsync(ByVal AccessToken As String, ByVal TableNames() As String)
            Me.CanEditReferenzTablesAsync(AccessToken, TableNames, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditReferenzTablesAsync(ByVal AccessToken As String, ByVal TableNames() As String, ByVal userState As Object)
            If (Me.CanEditReferenzTablesOperationCompleted Is Nothing) Then
                Me.CanEditReferenzTablesOperationCompleted = AddressOf Me.OnCanEditReferenzTablesOperationCompleted
            End If
            ' Follows the same dispatch path as the single-table call but uses its own cached
            ' delegate and raises its own completed event. Handlers of
            ' CanEditReferenzTableCompleted therefore never see these results.
            Me.InvokeAsync("CanEditReferenzTables", New Object() {AccessToken, TableNames}, Me.CanEditReferenzTablesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditReferenzTablesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditReferenzTablesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of the Results array handed on here is the String array the synchronous
                ' form would have returned.
                RaiseEvent CanEditReferenzTablesCompleted(Me, New CanEditReferenzTablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditUserRefList", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditUserRefList(ByVal AccessToken As String, ByVal ID_UF As Integer) As Boolean
            ' ID_UF is an Integer value type, so a value is always sent, 0 if the caller passed
            ' Nothing. The service receives it as an element named ID_UF after the AccessToken
            ' element.
            Dim results() As Object = Me.Invoke("CanEditUserRefList", New Object() {AccessToken, ID_UF})
            ' Boolean result taken from index 0; as with the other Boolean operations, a Nothing
            ' there would convert to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditUserRefListAsync(ByVal AccessToken As String, ByVal ID_UF As Integer)
            Me.CanEditUserRefListAsync(AccessToken, ID_UF, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditUserRefListAsync(ByVal AccessToken As String, ByVal ID_UF As Integer, ByVal userState As Object)
            If (Me.CanEditUserRefListOperationCompleted Is Nothing) Then
                Me.CanEditUserRefListOperationCompleted = AddressOf Me.OnCanEditUserRefListOperationCompleted
            End If
            ' ID_UF is boxed into the object array at the moment of the call, so later changes to
            ' the caller's variable do not affect the request in flight.
            Me.InvokeAsync("CanEditUserRefList", New Object() {AccessToken, ID_UF}, Me.CanEditUserRefListOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditUserRefListOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditUserRefListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only if someone subscribed to CanEditUserRefListCompleted; the userState
                ' passed to the longer overload comes back unchanged.
                RaiseEvent CanEditUserRefListCompleted(Me, New CanEditUserRefListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditUserRefLists", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditUserRefLists(ByVal AccessToken As String) As Integer()
            ' Only the token is sent, so whatever list comes back depends solely on what the
            ' service derives from it.
            Dim results() As Object = Me.Invoke("CanEditUserRefLists", New Object() {AccessToken})
            ' Cast to an Integer array. A Nothing result stays Nothing, while an empty array
            ' simply has length 0, so the two cases need separate checks.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditUserRefListsAsync(ByVal AccessToken As String)
            Me.CanEditUserRefListsAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditUserRefListsAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.CanEditUserRefListsOperationCompleted Is Nothing) Then
                Me.CanEditUserRefListsOperationCompleted = AddressOf Me.OnCanEditUserRefListsOperationCompleted
            End If
            ' The single-element argument array has to match the one-parameter synchronous
            ' CanEditUserRefLists signature, because InvokeAsync maps the values onto that
            ' method's parameters.
            Me.InvokeAsync("CanEditUserRefLists", New Object() {AccessToken}, Me.CanEditUserRefListsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditUserRefListsOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditUserRefListsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanEditUserRefListsCompleted(Me, New CanEditUserRefListsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditBiotopList", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditBiotopList(ByVal AccessToken As String, ByVal ID_Biotop As Integer) As Boolean
            ' Same shape as CanEditUserRefList, with ID_Biotop as the second element after
            ' AccessToken.
            Dim results() As Object = Me.Invoke("CanEditBiotopList", New Object() {AccessToken, ID_Biotop})
            ' Boolean from index 0; a Nothing would convert to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditBiotopListAsync(ByVal AccessToken As String, ByVal ID_Biotop As Integer)
            Me.CanEditBiotopListAsync(AccessToken, ID_Biotop, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditBiotopListAsync(ByVal AccessToken As String, ByVal ID_Biotop As Integer, ByVal userState As Object)
            If (Me.CanEditBiotopListOperationCompleted Is Nothing) Then
                Me.CanEditBiotopListOperationCompleted = AddressOf Me.OnCanEditBiotopListOperationCompleted
            End If
            ' Uses its own cached delegate, separate from CanEditBiotopLists, so the two
            ' operations raise separate events even when started together.
            Me.InvokeAsync("CanEditBiotopList", New Object() {AccessToken, ID_Biotop}, Me.CanEditBiotopListOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditBiotopListOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditBiotopListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the base-class outcome to subscribers of CanEditBiotopListCompleted only.
                RaiseEvent CanEditBiotopListCompleted(Me, New CanEditBiotopListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditBiotopLists", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditBiotopLists(ByVal AccessToken As String) As Integer()
            ' Token-only request whose Integer array reply mirrors CanEditUserRefLists in shape.
            Dim results() As Object = Me.Invoke("CanEditBiotopLists", New Object() {AccessToken})
            ' Integer array; Nothing stays Nothing.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditBiotopListsAsync(ByVal AccessToken As String)
            Me.CanEditBiotopListsAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditBiotopListsAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.CanEditBiotopListsOperationCompleted Is Nothing) Then
                Me.CanEditBiotopListsOperationCompleted = AddressOf Me.OnCanEditBiotopListsOperationCompleted
            End If
            Me.InvokeAsync("CanEditBiotopLists", New Object() {AccessToken}, Me.CanEditBiotopListsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditBiotopListsOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditBiotopListsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of the Results array passed on here is the Integer array the synchronous
                ' form would return.
                RaiseEvent CanEditBiotopListsCompleted(Me, New CanEditBiotopListsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditKategories", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditKategories(ByVal AccessToken As String) As Integer()
            ' CanEditKategories, CanEditGroups and CanEditBundeslaender all send just the token
            ' and return an Integer array, so they differ only in the operation name and
            ' SOAPAction used.
            Dim results() As Object = Me.Invoke("CanEditKategories", New Object() {AccessToken})
            ' Integer array cast; a Nothing reply stays Nothing rather than becoming an empty
            ' array.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditKategoriesAsync(ByVal AccessToken As String)
            Me.CanEditKategoriesAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditKategoriesAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.CanEditKategoriesOperationCompleted Is Nothing) Then
                Me.CanEditKategoriesOperationCompleted = AddressOf Me.OnCanEditKategoriesOperationCompleted
            End If
            ' Starts the request without blocking; the result arrives through
            ' CanEditKategoriesCompleted on the captured context.
            Me.InvokeAsync("CanEditKategories", New Object() {AccessToken}, Me.CanEditKategoriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditKategoriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditKategoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanEditKategoriesCompleted(Me, New CanEditKategoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditGroups", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditGroups(ByVal AccessToken As String) As Integer()
            ' Token-only request with the same shape as CanEditKategories but a different
            ' SOAPAction.
            Dim results() As Object = Me.Invoke("CanEditGroups", New Object() {AccessToken})
            ' Integer array; Nothing is passed through unchanged.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditGroupsAsync(ByVal AccessToken As String)
            Me.CanEditGroupsAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditGroupsAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.CanEditGroupsOperationCompleted Is Nothing) Then
                Me.CanEditGroupsOperationCompleted = AddressOf Me.OnCanEditGroupsOperationCompleted
            End If
            ' Uses its own cached delegate, so results never reach CanEditKategoriesCompleted
            ' handlers even though the request shapes are the same.
            Me.InvokeAsync("CanEditGroups", New Object() {AccessToken}, Me.CanEditGroupsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditGroupsOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanEditGroupsCompleted(Me, New CanEditGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditBundeslaender", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditBundeslaender(ByVal AccessToken As String) As Integer()
            ' Token-only request; the operation name string must keep its exact spelling because
            ' Invoke resolves it against this method.
            Dim results() As Object = Me.Invoke("CanEditBundeslaender", New Object() {AccessToken})
            ' Integer array cast from index 0.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditBundeslaenderAsync(ByVal AccessToken As String)
            Me.CanEditBundeslaenderAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditBundeslaenderAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.CanEditBundeslaenderOperationCompleted Is Nothing) Then
                Me.CanEditBundeslaenderOperationCompleted = AddressOf Me.OnCanEditBundeslaenderOperationCompleted
            End If
            Me.InvokeAsync("CanEditBundeslaender", New Object() {AccessToken}, Me.CanEditBundeslaenderOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditBundeslaenderOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditBundeslaenderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when a handler is attached; otherwise the finished call leaves no
                ' trace.
                RaiseEvent CanEditBundeslaenderCompleted(Me, New CanEditBundeslaenderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditKategorie", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditKategorie(ByVal AccessToken As String, ByVal ID_Kategorie As Integer) As Boolean
            ' Sends ID_Kategorie after the token; the value goes out as given, with no range check
            ' on this side.
            Dim results() As Object = Me.Invoke("CanEditKategorie", New Object() {AccessToken, ID_Kategorie})
            ' Boolean from index 0; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditKategorieAsync(ByVal AccessToken As String, ByVal ID_Kategorie As Integer)
            Me.CanEditKategorieAsync(AccessToken, ID_Kategorie, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditKategorieAsync(ByVal AccessToken As String, ByVal ID_Kategorie As Integer, ByVal userState As Object)
            If (Me.CanEditKategorieOperationCompleted Is Nothing) Then
                Me.CanEditKategorieOperationCompleted = AddressOf Me.OnCanEditKategorieOperationCompleted
            End If
            ' Boxes ID_Kategorie into the array, so the value sent is the one current at this
            ' call.
            Me.InvokeAsync("CanEditKategorie", New Object() {AccessToken, ID_Kategorie}, Me.CanEditKategorieOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditKategorieOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditKategorieCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanEditKategorieCompleted(Me, New CanEditKategorieCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CanEditGroup", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanEditGroup(ByVal AccessToken As String, ByVal ID_Gruppe As Integer) As Boolean
            ' Sends ID_Gruppe after the token; the element name on the wire is ID_Gruppe, taken
            ' from the parameter name.
            Dim results() As Object = Me.Invoke("CanEditGroup", New Object() {AccessToken, ID_Gruppe})
            ' Boolean result; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CanEditGroupAsync(ByVal AccessToken As String, ByVal ID_Gruppe As Integer)
            Me.CanEditGroupAsync(AccessToken, ID_Gruppe, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CanEditGroupAsync(ByVal AccessToken As String, ByVal ID_Gruppe As Integer, ByVal userState As Object)
            If (Me.CanEditGroupOperationCompleted Is Nothing) Then
                Me.CanEditGroupOperationCompleted = AddressOf Me.OnCanEditGroupOperationCompleted
            End If
            ' The argument array must keep AccessToken first and ID_Gruppe second to line up with
            ' the synchronous signature.
            Me.InvokeAsync("CanEditGroup", New Object() {AccessToken, ID_Gruppe}, Me.CanEditGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnCanEditGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanEditGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanEditGroupCompleted(Me, New CanEditGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/IsUser", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsUser(ByVal AccessToken As String) As Boolean
            ' IsUser, IsAdmin, IsAllowEditArten and IsAllowEditArtenExtended each send only the
            ' token and return a Boolean. They are separate remote operations distinguished only
            ' by name and SOAPAction, not overloads of one another.
            Dim results() As Object = Me.Invoke("IsUser", New Object() {AccessToken})
            ' Boolean from index 0; a Nothing would read as False, the same as a negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsUserAsync(ByVal AccessToken As String)
            Me.IsUserAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsUserAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.IsUserOperationCompleted Is Nothing) Then
                Me.IsUserOperationCompleted = AddressOf Me.OnIsUserOperationCompleted
            End If
            ' The result is delivered later through IsUserCompleted; reading it on the calling
            ' thread requires the synchronous IsUser instead.
            Me.InvokeAsync("IsUser", New Object() {AccessToken}, Me.IsUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsUserCompleted(Me, New IsUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/IsAdmin", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsAdmin(ByVal AccessToken As String) As Boolean
            ' Same shape as IsUser, but with the IsAdmin operation name and SOAPAction.
            Dim results() As Object = Me.Invoke("IsAdmin", New Object() {AccessToken})
            ' Boolean result; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsAdminAsync(ByVal AccessToken As String)
            Me.IsAdminAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsAdminAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.IsAdminOperationCompleted Is Nothing) Then
                Me.IsAdminOperationCompleted = AddressOf Me.OnIsAdminOperationCompleted
            End If
            Me.InvokeAsync("IsAdmin", New Object() {AccessToken}, Me.IsAdminOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsAdminOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsAdminCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for IsAdminCompleted subscribers, with the caller's userState passed
                ' back.
                RaiseEvent IsAdminCompleted(Me, New IsAdminCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/IsAllowEditArten", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsAllowEditArten(ByVal AccessToken As String) As Boolean
            ' Token-only Boolean query with the IsAllowEditArten name.
            Dim results() As Object = Me.Invoke("IsAllowEditArten", New Object() {AccessToken})
            ' Boolean from index 0.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsAllowEditArtenAsync(ByVal AccessToken As String)
            Me.IsAllowEditArtenAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsAllowEditArtenAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.IsAllowEditArtenOperationCompleted Is Nothing) Then
                Me.IsAllowEditArtenOperationCompleted = AddressOf Me.OnIsAllowEditArtenOperationCompleted
            End If
            ' Uses its own delegate field, so an outstanding IsAllowEditArtenExtended call does
            ' not share a callback with this one.
            Me.InvokeAsync("IsAllowEditArten", New Object() {AccessToken}, Me.IsAllowEditArtenOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsAllowEditArtenOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsAllowEditArtenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsAllowEditArtenCompleted(Me, New IsAllowEditArtenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/IsAllowEditArtenExtended", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsAllowEditArtenExtended(ByVal AccessToken As String) As Boolean
            ' A distinct operation from IsAllowEditArten that takes the same single argument;
            ' Invoke tells them apart only by the name string.
            Dim results() As Object = Me.Invoke("IsAllowEditArtenExtended", New Object() {AccessToken})
            ' Boolean result; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsAllowEditArtenExtendedAsync(ByVal AccessToken As String)
            Me.IsAllowEditArtenExtendedAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsAllowEditArtenExtendedAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.IsAllowEditArtenExtendedOperationCompleted Is Nothing) Then
                Me.IsAllowEditArtenExtendedOperationCompleted = AddressOf Me.OnIsAllowEditArtenExtendedOperationCompleted
            End If
            Me.InvokeAsync("IsAllowEditArtenExtended", New Object() {AccessToken}, Me.IsAllowEditArtenExtendedOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsAllowEditArtenExtendedOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsAllowEditArtenExtendedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results go only to IsAllowEditArtenExtendedCompleted handlers, never to
                ' IsAllowEditArtenCompleted ones.
                RaiseEvent IsAllowEditArtenExtendedCompleted(Me, New IsAllowEditArtenExtendedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetDataFromIDVersion", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataFromIDVersion(ByVal TableName As String, ByVal IDFieldName As String, ByVal LastIDVersion As Integer, ByVal LastIDValue As Integer, ByVal CountItems As Integer) As System.Data.DataSet
            ' No AccessToken is sent here. The five values go in the order TableName, IDFieldName,
            ' LastIDVersion, LastIDValue, CountItems, and TableName and IDFieldName pass through
            ' as plain strings for the service to interpret.
            Dim results() As Object = Me.Invoke("GetDataFromIDVersion", New Object() {TableName, IDFieldName, LastIDVersion, LastIDValue, CountItems})
            ' The result is cast to a DataSet deserialized from the response, so it is a new
            ' object held by the caller. A Nothing stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDataFromIDVersionAsync(ByVal TableName As String, ByVal IDFieldName As String, ByVal LastIDVersion As Integer, ByVal LastIDValue As Integer, ByVal CountItems As Integer)
            Me.GetDataFromIDVersionAsync(TableName, IDFieldName, LastIDVersion, LastIDValue, CountItems, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDataFromIDVersionAsync(ByVal TableName As String, ByVal IDFieldName As String, ByVal LastIDVersion As Integer, ByVal LastIDValue As Integer, ByVal CountItems As Integer, ByVal userState As Object)
            If (Me.GetDataFromIDVersionOperationCompleted Is Nothing) Then
                Me.GetDataFromIDVersionOperationCompleted = AddressOf Me.OnGetDataFromIDVersionOperationCompleted
            End If
            ' userState is returned unchanged in the completed event. A caller running several of
            ' these requests at once can use it to match each completion to the values it sent.
            Me.InvokeAsync("GetDataFromIDVersion", New Object() {TableName, IDFieldName, LastIDVersion, LastIDValue, CountItems}, Me.GetDataFromIDVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataFromIDVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataFromIDVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of the Results array handed on here holds the DataSet.
                RaiseEvent GetDataFromIDVersionCompleted(Me, New GetDataFromIDVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetDataFromIDList", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataFromIDList(ByVal TableName As String, ByVal IDFieldName As String, ByVal IDValueList As String) As System.Data.DataSet
            ' IDValueList is one String, not an array. Any list format is left to the caller and
            ' the service; nothing here splits or checks it.
            Dim results() As Object = Me.Invoke("GetDataFromIDList", New Object() {TableName, IDFieldName, IDValueList})
            ' DataSet cast; a Nothing reply stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDataFromIDListAsync(ByVal TableName As String, ByVal IDFieldName As String, ByVal IDValueList As String)
            Me.GetDataFromIDListAsync(TableName, IDFieldName, IDValueList, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDataFromIDListAsync(ByVal TableName As String, ByVal IDFieldName As String, ByVal IDValueList As String, ByVal userState As Object)
            If (Me.GetDataFromIDListOperationCompleted Is Nothing) Then
                Me.GetDataFromIDListOperationCompleted = AddressOf Me.OnGetDataFromIDListOperationCompleted
            End If
            ' Sends the same three strings as the synchronous form, in the same order.
            Me.InvokeAsync("GetDataFromIDList", New Object() {TableName, IDFieldName, IDValueList}, Me.GetDataFromIDListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataFromIDListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataFromIDListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataFromIDListCompleted(Me, New GetDataFromIDListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetCount", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCount(ByVal TableName As String, ByVal IDFieldName As String, ByVal LastIDVersion As Integer, ByVal LastIDValue As Integer) As Integer
            ' Takes the same first four values as GetDataFromIDVersion, without CountItems, and
            ' also sends no token.
            Dim results() As Object = Me.Invoke("GetCount", New Object() {TableName, IDFieldName, LastIDVersion, LastIDValue})
            ' Integer cast. A Nothing would convert to 0, which cannot be told apart from a real
            ' count of zero.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCountAsync(ByVal TableName As String, ByVal IDFieldName As String, ByVal LastIDVersion As Integer, ByVal LastIDValue As Integer)
            Me.GetCountAsync(TableName, IDFieldName, LastIDVersion, LastIDValue, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCountAsync(ByVal TableName As String, ByVal IDFieldName As String, ByVal LastIDVersion As Integer, ByVal LastIDValue As Integer, ByVal userState As Object)
            If (Me.GetCountOperationCompleted Is Nothing) Then
                Me.GetCountOperationCompleted = AddressOf Me.OnGetCountOperationCompleted
            End If
            ' The four values are boxed at this call, so the count requested reflects the
            ' LastIDVersion and LastIDValue current now.
            Me.InvokeAsync("GetCount", New Object() {TableName, IDFieldName, LastIDVersion, LastIDValue}, Me.GetCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCountCompleted(Me, New GetCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetIDValueListFromIDVersionNotExists", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIDValueListFromIDVersionNotExists(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer, ByVal ID_Version_List As String, ByVal ServerWhereClause As String) As String
            ' ID_Min_Value and ID_Max_Value are sent as given, and nothing on this side checks
            ' that the minimum does not exceed the maximum. ID_Version_List and ServerWhereClause
            ' are strings passed through unchanged for the service to apply.
            Dim results() As Object = Me.Invoke("GetIDValueListFromIDVersionNotExists", New Object() {TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ID_Version_List, ServerWhereClause})
            ' Returns a single String; unlike the numeric results, a Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetIDValueListFromIDVersionNotExistsAsync(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer, ByVal ID_Version_List As String, ByVal ServerWhereClause As String)
            Me.GetIDValueListFromIDVersionNotExistsAsync(TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ID_Version_List, ServerWhereClause, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetIDValueListFromIDVersionNotExistsAsync(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer, ByVal ID_Version_List As String, ByVal ServerWhereClause As String, ByVal userState As Object)
            If (Me.GetIDValueListFromIDVersionNotExistsOperationCompleted Is Nothing) Then
                Me.GetIDValueListFromIDVersionNotExistsOperationCompleted = AddressOf Me.OnGetIDValueListFromIDVersionNotExistsOperationCompleted
            End If
            ' Six values in the same order as the synchronous signature, ServerWhereClause last.
            Me.InvokeAsync("GetIDValueListFromIDVersionNotExists", New Object() {TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ID_Version_List, ServerWhereClause}, Me.GetIDValueListFromIDVersionNotExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetIDValueListFromIDVersionNotExistsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIDValueListFromIDVersionNotExistsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIDValueListFromIDVersionNotExistsCompleted(Me, New GetIDValueListFromIDVersionNotExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetCheckSum", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCheckSum(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer, ByVal ServerWhereClause As String) As Double
            ' Same leading parameters as GetIDValueListFromIDVersionNotExists but without
            ' ID_Version_List, and again no token.
            Dim results() As Object = Me.Invoke("GetCheckSum", New Object() {TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ServerWhereClause})
            ' Double result; a Nothing converts to 0.0.
            Return CType(results(0),Double)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCheckSumAsync(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer, ByVal ServerWhereClause As String)
            Me.GetCheckSumAsync(TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ServerWhereClause, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCheckSumAsync(ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_Min_Value As Integer, ByVal ID_Max_Value As Integer, ByVal ServerWhereClause As String, ByVal userState As Object)
            If (Me.GetCheckSumOperationCompleted Is Nothing) Then
                Me.GetCheckSumOperationCompleted = AddressOf Me.OnGetCheckSumOperationCompleted
            End If
            ' The Double arrives later at index 0 of the completed event's Results.
            Me.InvokeAsync("GetCheckSum", New Object() {TableName, ID_FieldName, ID_Min_Value, ID_Max_Value, ServerWhereClause}, Me.GetCheckSumOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCheckSumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCheckSumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCheckSumCompleted(Me, New GetCheckSumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetCheckSumDataTable", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCheckSumDataTable(ByVal oDataTable As System.Data.DataTable) As System.Data.DataTable
            ' The whole DataTable, rows included, is serialized into the request body, so the
            ' request size grows with the table.
            Dim results() As Object = Me.Invoke("GetCheckSumDataTable", New Object() {oDataTable})
            ' The returned table is a fresh DataTable deserialized from the reply. The one passed
            ' in is sent ByVal and is not updated by this call.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCheckSumDataTableAsync(ByVal oDataTable As System.Data.DataTable)
            Me.GetCheckSumDataTableAsync(oDataTable, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCheckSumDataTableAsync(ByVal oDataTable As System.Data.DataTable, ByVal userState As Object)
            If (Me.GetCheckSumDataTableOperationCompleted Is Nothing) Then
                Me.GetCheckSumDataTableOperationCompleted = AddressOf Me.OnGetCheckSumDataTableOperationCompleted
            End If
            ' The table is serialized when the request is written, not at this line, so changing
            ' its rows before the call completes may change what is sent.
            Me.InvokeAsync("GetCheckSumDataTable", New Object() {oDataTable}, Me.GetCheckSumDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCheckSumDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCheckSumDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCheckSumDataTableCompleted(Me, New GetCheckSumDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetDataTable", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataTable(ByVal TableName As String, ByVal ID_FieldName As String, ByVal Last_ID_Value As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Despite the name, the result is a Byte array. The XmlElement attribute on the return
            ' type tells the serializer to carry it as base64 text.
            Dim results() As Object = Me.Invoke("GetDataTable", New Object() {TableName, ID_FieldName, Last_ID_Value})
            ' Cast to Byte(); any further decoding of the bytes is left to the caller, and a
            ' Nothing stays Nothing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDataTableAsync(ByVal TableName As String, ByVal ID_FieldName As String, ByVal Last_ID_Value As Integer)
            Me.GetDataTableAsync(TableName, ID_FieldName, Last_ID_Value, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDataTableAsync(ByVal TableName As String, ByVal ID_FieldName As String, ByVal Last_ID_Value As Integer, ByVal userState As Object)
            If (Me.GetDataTableOperationCompleted Is Nothing) Then
                Me.GetDataTableOperationCompleted = AddressOf Me.OnGetDataTableOperationCompleted
            End If
            ' InvokeAsync reuses the synchronous GetDataTable metadata, including the base64
            ' return attribute, so the asynchronous result bytes arrive the same way.
            Me.InvokeAsync("GetDataTable", New Object() {TableName, ID_FieldName, Last_ID_Value}, Me.GetDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataTableCompleted(Me, New GetDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetCountDataTable", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCountDataTable(ByVal oDataTable As System.Data.DataTable) As System.Data.DataTable
            ' Mirrors GetCheckSumDataTable: one DataTable out, one DataTable back, and no token.
            Dim results() As Object = Me.Invoke("GetCountDataTable", New Object() {oDataTable})
            ' The returned DataTable is a new object, separate from oDataTable.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetCountDataTableAsync(ByVal oDataTable As System.Data.DataTable)
            Me.GetCountDataTableAsync(oDataTable, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetCountDataTableAsync(ByVal oDataTable As System.Data.DataTable, ByVal userState As Object)
            If (Me.GetCountDataTableOperationCompleted Is Nothing) Then
                Me.GetCountDataTableOperationCompleted = AddressOf Me.OnGetCountDataTableOperationCompleted
            End If
            Me.InvokeAsync("GetCountDataTable", New Object() {oDataTable}, Me.GetCountDataTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCountDataTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCountDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCountDataTableCompleted(Me, New GetCountDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetLogDataArtenRegionen", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLogDataArtenRegionen(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ImageType As Integer) As System.Data.DataTable
            ' Sends the token, then ID_Art, ID_Bundesland and ID_ImageType in that order, all as
            ' Integer elements.
            Dim results() As Object = Me.Invoke("GetLogDataArtenRegionen", New Object() {AccessToken, ID_Art, ID_Bundesland, ID_ImageType})
            ' DataTable cast; a Nothing reply stays Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLogDataArtenRegionenAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ImageType As Integer)
            Me.GetLogDataArtenRegionenAsync(AccessToken, ID_Art, ID_Bundesland, ID_ImageType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLogDataArtenRegionenAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ImageType As Integer, ByVal userState As Object)
            If (Me.GetLogDataArtenRegionenOperationCompleted Is Nothing) Then
                Me.GetLogDataArtenRegionenOperationCompleted = AddressOf Me.OnGetLogDataArtenRegionenOperationCompleted
            End If
            ' Argument order must match the synchronous GetLogDataArtenRegionen signature exactly.
            Me.InvokeAsync("GetLogDataArtenRegionen", New Object() {AccessToken, ID_Art, ID_Bundesland, ID_ImageType}, Me.GetLogDataArtenRegionenOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLogDataArtenRegionenOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLogDataArtenRegionenCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLogDataArtenRegionenCompleted(Me, New GetLogDataArtenRegionenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetLogDataArtenDetails", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLogDataArtenDetails(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_Referenz As Integer, ByVal ID_ArtenDetailGruppe As Integer) As System.Data.DataTable
            ' Five values: the token, then ID_Art, ID_Bundesland, ID_Referenz and
            ' ID_ArtenDetailGruppe. The last two take the place of ID_ImageType in the Regionen
            ' variant.
            Dim results() As Object = Me.Invoke("GetLogDataArtenDetails", New Object() {AccessToken, ID_Art, ID_Bundesland, ID_Referenz, ID_ArtenDetailGruppe})
            ' DataTable result from index 0.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLogDataArtenDetailsAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_Referenz As Integer, ByVal ID_ArtenDetailGruppe As Integer)
            Me.GetLogDataArtenDetailsAsync(AccessToken, ID_Art, ID_Bundesland, ID_Referenz, ID_ArtenDetailGruppe, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLogDataArtenDetailsAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal ID_Referenz As Integer, ByVal ID_ArtenDetailGruppe As Integer, ByVal userState As Object)
            If (Me.GetLogDataArtenDetailsOperationCompleted Is Nothing) Then
                Me.GetLogDataArtenDetailsOperationCompleted = AddressOf Me.OnGetLogDataArtenDetailsOperationCompleted
            End If
            Me.InvokeAsync("GetLogDataArtenDetails", New Object() {AccessToken, ID_Art, ID_Bundesland, ID_Referenz, ID_ArtenDetailGruppe}, Me.GetLogDataArtenDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLogDataArtenDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLogDataArtenDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only for GetLogDataArtenDetailsCompleted subscribers.
                RaiseEvent GetLogDataArtenDetailsCompleted(Me, New GetLogDataArtenDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetLogData", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLogData(ByVal AccessToken As String, ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_UF As Integer, ByVal ID_Biotop As Integer, ByVal ID_Value As Integer, ByVal ID_Art As Integer) As System.Data.DataTable
            ' Seven values in this order: token, TableName, ID_FieldName, ID_UF, ID_Biotop,
            ' ID_Value, ID_Art. All four Integers are always sent, so an unused one goes out as 0
            ' rather than being left out.
            Dim results() As Object = Me.Invoke("GetLogData", New Object() {AccessToken, TableName, ID_FieldName, ID_UF, ID_Biotop, ID_Value, ID_Art})
            ' DataTable cast; Nothing stays Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetLogDataAsync(ByVal AccessToken As String, ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_UF As Integer, ByVal ID_Biotop As Integer, ByVal ID_Value As Integer, ByVal ID_Art As Integer)
            Me.GetLogDataAsync(AccessToken, TableName, ID_FieldName, ID_UF, ID_Biotop, ID_Value, ID_Art, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetLogDataAsync(ByVal AccessToken As String, ByVal TableName As String, ByVal ID_FieldName As String, ByVal ID_UF As Integer, ByVal ID_Biotop As Integer, ByVal ID_Value As Integer, ByVal ID_Art As Integer, ByVal userState As Object)
            If (Me.GetLogDataOperationCompleted Is Nothing) Then
                Me.GetLogDataOperationCompleted = AddressOf Me.OnGetLogDataOperationCompleted
            End If
            ' The seven values are boxed at this call in the same order as the synchronous form.
            Me.InvokeAsync("GetLogData", New Object() {AccessToken, TableName, ID_FieldName, ID_UF, ID_Biotop, ID_Value, ID_Art}, Me.GetLogDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetLogDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLogDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLogDataCompleted(Me, New GetLogDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/IsVersionValid", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsVersionValid(ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer) As Boolean
            ' Four integers and no token. Invoke maps them by position, so for a version A.B.C.D
            ' the caller passes A, B, C, D as major, minor, build, revision.
            Dim results() As Object = Me.Invoke("IsVersionValid", New Object() {Version_Major, Version_Minor, Version_Build, Version_Revision})
            ' Boolean from index 0; a Nothing would read as False, the same as an invalid version.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsVersionValidAsync(ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer)
            Me.IsVersionValidAsync(Version_Major, Version_Minor, Version_Build, Version_Revision, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsVersionValidAsync(ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer, ByVal userState As Object)
            If (Me.IsVersionValidOperationCompleted Is Nothing) Then
                Me.IsVersionValidOperationCompleted = AddressOf Me.OnIsVersionValidOperationCompleted
            End If
            ' Takes the same four components, so the asynchronous answer refers to the version
            ' passed here.
            Me.InvokeAsync("IsVersionValid", New Object() {Version_Major, Version_Minor, Version_Build, Version_Revision}, Me.IsVersionValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsVersionValidOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsVersionValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsVersionValidCompleted(Me, New IsVersionValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/SetData", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetData(ByVal AccessToken As String, ByVal TableName As String, ByVal ID_FieldName As String, ByVal oDataTable As System.Data.DataTable, ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer) As System.Data.DataTable
            ' Sends the token, the target TableName and ID_FieldName, the DataTable to store, and
            ' the same four version components as IsVersionValid, in that order.
            Dim results() As Object = Me.Invoke("SetData", New Object() {AccessToken, TableName, ID_FieldName, oDataTable, Version_Major, Version_Minor, Version_Build, Version_Revision})
            ' Returns a DataTable from the service. The table passed in is not changed by this
            ' call, so callers that want the service's view must use the returned one.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetDataAsync(ByVal AccessToken As String, ByVal TableName As String, ByVal ID_FieldName As String, ByVal oDataTable As System.Data.DataTable, ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer)
            Me.SetDataAsync(AccessToken, TableName, ID_FieldName, oDataTable, Version_Major, Version_Minor, Version_Build, Version_Revision, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetDataAsync(ByVal AccessToken As String, ByVal TableName As String, ByVal ID_FieldName As String, ByVal oDataTable As System.Data.DataTable, ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer, ByVal userState As Object)
            If (Me.SetDataOperationCompleted Is Nothing) Then
                Me.SetDataOperationCompleted = AddressOf Me.OnSetDataOperationCompleted
            End If
            ' The DataTable is serialized when the request is written, so it should not be
            ' modified until SetDataCompleted is raised.
            Me.InvokeAsync("SetData", New Object() {AccessToken, TableName, ID_FieldName, oDataTable, Version_Major, Version_Minor, Version_Build, Version_Revision}, Me.SetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of the Results array handed on here holds the returned DataTable.
                RaiseEvent SetDataCompleted(Me, New SetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/AddSystemLogArt", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddSystemLogArt(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal LogItem As String) As Boolean
            ' Sends the token, ID_Art and the LogItem string; LogItem goes out as given, with no
            ' length or content check here.
            Dim results() As Object = Me.Invoke("AddSystemLogArt", New Object() {AccessToken, ID_Art, LogItem})
            ' Boolean from index 0; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddSystemLogArtAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal LogItem As String)
            Me.AddSystemLogArtAsync(AccessToken, ID_Art, LogItem, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddSystemLogArtAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal LogItem As String, ByVal userState As Object)
            If (Me.AddSystemLogArtOperationCompleted Is Nothing) Then
                Me.AddSystemLogArtOperationCompleted = AddressOf Me.OnAddSystemLogArtOperationCompleted
            End If
            ' Three values in the same order as the synchronous form.
            Me.InvokeAsync("AddSystemLogArt", New Object() {AccessToken, ID_Art, LogItem}, Me.AddSystemLogArtOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddSystemLogArtOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddSystemLogArtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddSystemLogArtCompleted(Me, New AddSystemLogArtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/SetArtenImage", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetArtenImage(ByVal AccessToken As String, ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal Copyright As String, ByVal Bemerkungen As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Image() As Byte, ByVal ImageExtension As String) As Integer
            Dim results() As Object = Me.Invoke("SetArtenImage", New Object() {AccessToken, ID_ArtenImage, ID_ImageType, ID_Art, ID_Bundesland, Copyright, Bemerkungen, Image, ImageExtension})
            ' Integer result; a Nothing converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetArtenImageAsync(ByVal AccessToken As String, ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal Copyright As String, ByVal Bemerkungen As String, ByVal Image() As Byte, ByVal ImageExtension As String)
            Me.SetArtenImageAsync(AccessToken, ID_ArtenImage, ID_ImageType, ID_Art, ID_Bundesland, Copyright, Bemerkungen, Image, ImageExtension, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetArtenImageAsync(ByVal AccessToken As String, ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Art As Integer, ByVal ID_Bundesland As Integer, ByVal Copyright As String, ByVal Bemerkungen As String, ByVal Image() As Byte, ByVal ImageExtension As String, ByVal userState As Object)
            If (Me.SetArtenImageOperationCompleted Is Nothing) Then
                Me.SetArtenImageOperationCompleted = AddressOf Me.OnSetArtenImageOperationCompleted
            End If
            ' The asynchronous overloads lack the base64Binary attribute on Image, but InvokeAsync
            ' reads this operation's metadata from the synchronous SetArtenImage, so the bytes are
            ' encoded the same way.
            Me.InvokeAsync("SetArtenImage", New Object() {AccessToken, ID_ArtenImage, ID_ImageType, ID_Art, ID_Bundesland, Copyright, Bemerkungen, Image, ImageExtension}, Me.SetArtenImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetArtenImageOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetArtenImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Index 0 of the Results array handed on here holds the Integer the synchronous
                ' form would return.
                RaiseEvent SetArtenImageCompleted(Me, New SetArtenImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/DeleteArtenImage", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteArtenImage(ByVal AccessToken As String, ByVal ID_ArtenImage As Integer, ByVal ID_Art As Integer) As Boolean
            ' Sends the token, ID_ArtenImage and then ID_Art, in that order.
            Dim results() As Object = Me.Invoke("DeleteArtenImage", New Object() {AccessToken, ID_ArtenImage, ID_Art})
            ' Boolean result; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteArtenImageAsync(ByVal AccessToken As String, ByVal ID_ArtenImage As Integer, ByVal ID_Art As Integer)
            Me.DeleteArtenImageAsync(AccessToken, ID_ArtenImage, ID_Art, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteArtenImageAsync(ByVal AccessToken As String, ByVal ID_ArtenImage As Integer, ByVal ID_Art As Integer, ByVal userState As Object)
            If (Me.DeleteArtenImageOperationCompleted Is Nothing) Then
                Me.DeleteArtenImageOperationCompleted = AddressOf Me.OnDeleteArtenImageOperationCompleted
            End If
            ' Same three values as the synchronous call; the outcome arrives through
            ' DeleteArtenImageCompleted.
            Me.InvokeAsync("DeleteArtenImage", New Object() {AccessToken, ID_ArtenImage, ID_Art}, Me.DeleteArtenImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteArtenImageOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteArtenImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteArtenImageCompleted(Me, New DeleteArtenImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetSystemCode", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemCode(ByVal AccessToken As String, ByVal ID_Art As Integer) As String
            ' Sends the token and ID_Art.
            Dim results() As Object = Me.Invoke("GetSystemCode", New Object() {AccessToken, ID_Art})
            ' String result; a Nothing stays Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSystemCodeAsync(ByVal AccessToken As String, ByVal ID_Art As Integer)
            Me.GetSystemCodeAsync(AccessToken, ID_Art, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSystemCodeAsync(ByVal AccessToken As String, ByVal ID_Art As Integer, ByVal userState As Object)
            If (Me.GetSystemCodeOperationCompleted Is Nothing) Then
                Me.GetSystemCodeOperationCompleted = AddressOf Me.OnGetSystemCodeOperationCompleted
            End If
            ' The String reply later sits at index 0 of the completed event's Results.
            Me.InvokeAsync("GetSystemCode", New Object() {AccessToken, ID_Art}, Me.GetSystemCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSystemCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSystemCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSystemCodeCompleted(Me, New GetSystemCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/CloseMissingSpecies", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CloseMissingSpecies(ByVal AccessToken As String, ByVal ID_MissingSpecies As Integer, ByVal ID_Art As Integer, ByVal Bemerkung As String) As Boolean
            ' Sends the token, ID_MissingSpecies, ID_Art and the Bemerkung string, in that order.
            Dim results() As Object = Me.Invoke("CloseMissingSpecies", New Object() {AccessToken, ID_MissingSpecies, ID_Art, Bemerkung})
            ' Boolean from index 0; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CloseMissingSpeciesAsync(ByVal AccessToken As String, ByVal ID_MissingSpecies As Integer, ByVal ID_Art As Integer, ByVal Bemerkung As String)
            Me.CloseMissingSpeciesAsync(AccessToken, ID_MissingSpecies, ID_Art, Bemerkung, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CloseMissingSpeciesAsync(ByVal AccessToken As String, ByVal ID_MissingSpecies As Integer, ByVal ID_Art As Integer, ByVal Bemerkung As String, ByVal userState As Object)
            If (Me.CloseMissingSpeciesOperationCompleted Is Nothing) Then
                Me.CloseMissingSpeciesOperationCompleted = AddressOf Me.OnCloseMissingSpeciesOperationCompleted
            End If
            ' Four values matching the synchronous signature in order.
            Me.InvokeAsync("CloseMissingSpecies", New Object() {AccessToken, ID_MissingSpecies, ID_Art, Bemerkung}, Me.CloseMissingSpeciesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseMissingSpeciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.CloseMissingSpeciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CloseMissingSpeciesCompleted(Me, New CloseMissingSpeciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/AddMissingSpecies", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddMissingSpecies(ByVal Art_Wissenschaftlich As String, ByVal Autor As String, ByVal Art_Deutsch As String, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_Untergruppe As Integer, ByVal Bemerkungen As String, ByVal User_Name As String, ByVal User_EMail As String, ByVal User_Telefon As String) As Boolean
            ' Ten values and no AccessToken, including the User_Name, User_EMail and User_Telefon
            ' strings, which travel in the SOAP body like every other parameter. The three Integer
            ' IDs are always sent, as 0 when Nothing is passed.
            Dim results() As Object = Me.Invoke("AddMissingSpecies", New Object() {Art_Wissenschaftlich, Autor, Art_Deutsch, ID_Kategorie, ID_Gruppe, ID_Untergruppe, Bemerkungen, User_Name, User_EMail, User_Telefon})
            ' Boolean result; a Nothing converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddMissingSpeciesAsync(ByVal Art_Wissenschaftlich As String, ByVal Autor As String, ByVal Art_Deutsch As String, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_Untergruppe As Integer, ByVal Bemerkungen As String, ByVal User_Name As String, ByVal User_EMail As String, ByVal User_Telefon As String)
            Me.AddMissingSpeciesAsync(Art_Wissenschaftlich, Autor, Art_Deutsch, ID_Kategorie, ID_Gruppe, ID_Untergruppe, Bemerkungen, User_Name, User_EMail, User_Telefon, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddMissingSpeciesAsync(ByVal Art_Wissenschaftlich As String, ByVal Autor As String, ByVal Art_Deutsch As String, ByVal ID_Kategorie As Integer, ByVal ID_Gruppe As Integer, ByVal ID_Untergruppe As Integer, ByVal Bemerkungen As String, ByVal User_Name As String, ByVal User_EMail As String, ByVal User_Telefon As String, ByVal userState As Object)
            If (Me.AddMissingSpeciesOperationCompleted Is Nothing) Then
                Me.AddMissingSpeciesOperationCompleted = AddressOf Me.OnAddMissingSpeciesOperationCompleted
            End If
            ' The ten values must stay in the synchronous order, since the service sees them only
            ' as positional child elements named after the parameters.
            Me.InvokeAsync("AddMissingSpecies", New Object() {Art_Wissenschaftlich, Autor, Art_Deutsch, ID_Kategorie, ID_Gruppe, ID_Untergruppe, Bemerkungen, User_Name, User_EMail, User_Telefon}, Me.AddMissingSpeciesOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddMissingSpeciesOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddMissingSpeciesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddMissingSpeciesCompleted(Me, New AddMissingSpeciesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx/GetMissingSpeciesData", RequestNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", ResponseNamespace:="https://service.example/MBCS_Referenz/v3/MBCS_Referenz.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMissingSpeciesData(ByVal AccessToken As String) As System.Data.DataTable
            ' Token-only request that returns a table.
            Dim results() As Object = Me.Invoke("GetMissingSpeciesData", New Object() {AccessToken})
            ' DataTable cast; a Nothing reply stays Nothing.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetMissingSpeciesDataAsync(ByVal AccessToken As String)
            Me.GetMissingSpeciesDataAsync(AccessToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetMissingSpeciesDataAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.GetMissingSpeciesDataOperationCompleted Is Nothing) Then
                Me.GetMissingSpeciesDataOperationCompleted = AddressOf Me.OnGetMissingSpeciesDataOperationCompleted
            End If
            ' The table arrives later at index 0 of the completed event's Results.
            Me.InvokeAsync("GetMissingSpeciesData", New Object() {AccessToken}, Me.GetMissingSpeciesDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMissingSpeciesDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMissingSpeciesDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMissingSpeciesDataCompleted(Me, New GetMissingSpeciesDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which aborts a pending asynchronous call started with
            ' the same userState; that call's completed event then reports Cancelled. Calls
            ' started through the short overloads were given Nothing as userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a localhost endpoint on port 1024 or higher. The
        ''' constructor uses it to switch default credentials on, and the Url setter uses it on both
        ''' the old and the new URL to decide whether to switch them off.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or String.Empty returns False before any parsing is tried.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed string, so a bad URL
            ' setting makes the constructor or the Url setter fail here.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Both conditions held, for example host localhost with port 8080.
                Return true
            End If
            ' Any other host, or localhost on a port below 1024, is treated as not local.
            Return false
        End Function
    End Class
    
End Namespace
