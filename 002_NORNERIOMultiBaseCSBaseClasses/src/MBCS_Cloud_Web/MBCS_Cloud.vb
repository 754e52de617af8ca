' Wraps a remote SOAP/HTTP service so the rest of the program can call its operations as ordinary
' methods. Each operation packs its arguments into an object array in declaration order, hands the
' array to the base protocol class, and converts the first element of the response to the declared
' return type. Every operation also has an asynchronous form, built from a chain of three parts: a
' lazily created callback field, a private completion handler and a public Completed event. In
' that form, results arrive as event arguments instead of return values. The constructor reads the
' endpoint from application settings. The shadowed Url and UseDefaultCredentials properties share
' a flag that decides whether moving away from a local endpoint clears default credentials.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_Cloud_Web
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' DesignerCategory("code") keeps the editor from opening the class in a designer.
    ''' WebServiceBinding names the SOAP binding that the SoapDocumentMethod attribute on each
    ''' operation belongs to. Inheriting SoapHttpClientProtocol supplies Invoke, InvokeAsync,
    ''' CancelAsync, Url and credential handling, and every member below builds on these.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_CloudSoap", [Namespace]:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx")>  _
    Public Class MBCS_Cloud
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one SendOrPostCallback field. It starts as Nothing and is filled the
        ''' first time the matching full Async overload runs, so later asynchronous calls reuse the
        ''' same delegate instead of creating a new one. The field is how InvokeAsync finds its way
        ''' back to the private On...OperationCompleted handler of that operation.
        ''' </summary>
        Private GetNumItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like every callback field here, this one is assigned only inside its own Async overload
        ''' and read only by InvokeAsync.
        ''' </summary>
        Private CanSyncUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCloudNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanUploadDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CanDownloadDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CloudLimitReachedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCloudsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckLoginDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertComputerToCloudOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsVersionValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenToServerDependentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenToServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletedRecordsFromServerOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeletedRecordsFromServerWithRestoreOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenFromServerIDsByQueryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRequiredItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetMappingParentsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenFromServerDependentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenFromServerByDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNumItemsByDatumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenFromServerByDatumOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DatenFromServerByIDsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was decided on purpose. The Url setter clears
        ''' default credentials only while this is False, so the flag separates credentials the
        ''' constructor switched on for a local endpoint from credentials a caller chose. Only the
        ''' constructor's local branch sets it to False; the UseDefaultCredentials setter always
        ''' sets it to True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds a client for the endpoint stored in application settings. The assignment goes
        ''' through the shadowed Url property. Because the base class holds no endpoint yet, the
        ''' setter's local-endpoint test on the old value is False, and the value is simply stored
        ''' without touching credentials.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud
            ' For a local endpoint (see IsLocalFileSystemWebService), the client sends the running
            ' process's default credentials. Setting them through the shadowed property also sets
            ' the flag to True, so the next statement must come after it to reset the flag to
            ' False. If the two lines were swapped, the flag would stay True and the Url setter
            ' would never clear these credentials.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag is set to True, even though credentials were not
                ' touched. As a result, later Url changes leave UseDefaultCredentials as it is.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This Url shadows the base Url rather than overriding it. The setter therefore runs only
        ''' when the client is reached through an MBCS_Cloud-typed reference. Code holding it as
        ''' SoapHttpClientProtocol writes the base property directly and skips the credential
        ''' adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Clears default credentials only when all three tests hold: the current endpoint
                ' is local, the constructor (not a caller) switched the credentials on, and the
                ' new endpoint is not local. Example: a client built against LocalHost on port
                ' 8080 has UseDefaultCredentials True and the flag False. Assigning a URL for
                ' another host clears the credentials before the new URL is stored. AndAlso
                ' evaluates left to right, so the new value is parsed only if the first two tests
                ' pass; a malformed value throws there.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property rather than the shadowed one, so the flag stays
                    ' False. Moving back to a local endpoint later does not switch credentials on
                    ' again, because only the constructor or a caller does that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The URL is stored only after the credential check, because the check must still
                ' read the old value through MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like Url, this property shadows the base member, so only assignments through this type
        ''' update the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as an explicit choice, even one that repeats the current
                ' value. It turns off the automatic clearing in the Url setter for the rest of the
                ' object's life.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each operation has one Completed event, raised only by its private handler once an
        ''' asynchronous call ends. The synchronous methods never raise these events. The argument
        ''' objects carry the raw results array along with Error, Cancelled and UserState, so a
        ''' handler can tell a failed or cancelled call from a finished one.
        ''' </summary>
        Public Event GetNumItemsCompleted As GetNumItemsCompletedEventHandler
        
        Public Event CanSyncUserCompleted As CanSyncUserCompletedEventHandler
        
        Public Event GetCloudNameCompleted As GetCloudNameCompletedEventHandler
        
        Public Event CanUploadDataCompleted As CanUploadDataCompletedEventHandler
        
        Public Event CanDownloadDataCompleted As CanDownloadDataCompletedEventHandler
        
        Public Event CloudLimitReachedCompleted As CloudLimitReachedCompletedEventHandler
        
        Public Event GetCloudsCompleted As GetCloudsCompletedEventHandler
        
        Public Event CheckLoginDataCompleted As CheckLoginDataCompletedEventHandler
        
        Public Event InsertComputerToCloudCompleted As InsertComputerToCloudCompletedEventHandler
        
        Public Event DeleteDataCompleted As DeleteDataCompletedEventHandler
        
        Public Event IsVersionValidCompleted As IsVersionValidCompletedEventHandler
        
        Public Event DatenToServerDependentCompleted As DatenToServerDependentCompletedEventHandler
        
        Public Event DatenToServerCompleted As DatenToServerCompletedEventHandler
        
        Public Event DeletedRecordsFromServerCompleted As DeletedRecordsFromServerCompletedEventHandler
        
        Public Event DeletedRecordsFromServerWithRestoreCompleted As DeletedRecordsFromServerWithRestoreCompletedEventHandler
        
        Public Event DatenFromServerIDsByQueryCompleted As DatenFromServerIDsByQueryCompletedEventHandler
        
        Public Event GetRequiredItemsCompleted As GetRequiredItemsCompletedEventHandler
        
        Public Event GetMappingParentsCompleted As GetMappingParentsCompletedEventHandler
        
        Public Event DatenFromServerDependentCompleted As DatenFromServerDependentCompletedEventHandler
        
        Public Event DatenFromServerByDateCompleted As DatenFromServerByDateCompletedEventHandler
        
        Public Event GetNumItemsByDatumCompleted As GetNumItemsByDatumCompletedEventHandler
        
        Public Event DatenFromServerByDatumCompleted As DatenFromServerByDatumCompletedEventHandler
        
        Public Event DatenFromServerByIDsCompleted As DatenFromServerByIDsCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call. Invoke writes the arguments as child elements of a wrapper element named
        ''' after the operation, posts the request to Url and waits for the reply. The string passed
        ''' to Invoke must match this method's name, because the base class finds the
        ''' SoapDocumentMethod attribute by that name. In the Wrapped parameter style, parameter
        ''' names become element names, so renaming a parameter or reordering the array changes the
        ''' request the server sees.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/GetNumItems", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNumItems(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal TableName As String) As Integer
            ' Invoke reports a SOAP fault as a SoapException and a transport failure as a
            ' WebException, so a failed call never produces a default count.
            Dim results() As Object = Me.Invoke("GetNumItems", New Object() {AccessToken, ID_Cloud, TableName})
            ' The count is the first and only element of the results array, because the operation
            ' has no ByRef parameters. CType turns it into an Integer, and a Nothing element would
            ' become 0 rather than throw.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Handlers of calls started this way therefore all see
        ''' Nothing in UserState and cannot tell concurrent calls apart.
        ''' </summary>
        Public Overloads Sub GetNumItemsAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal TableName As String)
            Me.GetNumItemsAsync(AccessToken, ID_Cloud, TableName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the call without blocking. The completion delegate is created once and kept in
        ''' its field. InvokeAsync then sends the request and, when the request ends, calls that
        ''' delegate with an InvokeCompletedEventArgs. userState comes back unchanged in the event
        ''' and is also the key that CancelAsync uses to find this call.
        ''' </summary>
        Public Overloads Sub GetNumItemsAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal TableName As String, ByVal userState As Object)
            If (Me.GetNumItemsOperationCompleted Is Nothing) Then
                Me.GetNumItemsOperationCompleted = AddressOf Me.OnGetNumItemsOperationCompleted
            End If
            ' The base class posts the completion through the synchronization context that was
            ' current when InvokeAsync ran. On a UI thread, the Completed event therefore arrives
            ' back on that thread.
            Me.InvokeAsync("GetNumItems", New Object() {AccessToken, ID_Cloud, TableName}, Me.GetNumItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous GetNumItems call ends. GetNumItemsCompletedEvent is the
        ''' hidden backing field Visual Basic creates for the event. Testing it first skips building
        ''' the argument object when no handler is attached.
        ''' </summary>
        Private Sub OnGetNumItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNumItemsCompletedEvent) Is Nothing) Then
                ' The untyped argument is always the InvokeCompletedEventArgs built by the base
                ' class, and its four parts are copied into the typed event argument.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNumItemsCompleted(Me, New GetNumItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request pattern with two arguments: the token, then the cloud number. The answer is
        ''' converted to Boolean, so a Nothing first result would reach the caller as False.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/CanSyncUser", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanSyncUser(ByVal AccessToken As String, ByVal ID_Cloud As Integer) As Boolean
            Dim results() As Object = Me.Invoke("CanSyncUser", New Object() {AccessToken, ID_Cloud})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards to the full overload with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CanSyncUserAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer)
            Me.CanSyncUserAsync(AccessToken, ID_Cloud, Nothing)
        End Sub
        
        ''' <summary>
        ''' Only the first call assigns the field; it is never reset, so the delegate lives as long
        ''' as the client.
        ''' </summary>
        Public Overloads Sub CanSyncUserAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal userState As Object)
            If (Me.CanSyncUserOperationCompleted Is Nothing) Then
                Me.CanSyncUserOperationCompleted = AddressOf Me.OnCanSyncUserOperationCompleted
            End If
            Me.InvokeAsync("CanSyncUser", New Object() {AccessToken, ID_Cloud}, Me.CanSyncUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Subscribers attached after the call started still receive the event, because the backing
        ''' field is read only at completion time.
        ''' </summary>
        Private Sub OnCanSyncUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanSyncUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanSyncUserCompleted(Me, New CanSyncUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the service's string answer. CType to String passes Nothing through, so an
        ''' absent name reaches the caller as Nothing rather than an empty string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/GetCloudName", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCloudName(ByVal AccessToken As String, ByVal ID_Cloud As Integer) As String
            Dim results() As Object = Me.Invoke("GetCloudName", New Object() {AccessToken, ID_Cloud})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCloudNameAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer)
            Me.GetCloudNameAsync(AccessToken, ID_Cloud, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached delegate after the first call; the argument array is built fresh on
        ''' every call.
        ''' </summary>
        Public Overloads Sub GetCloudNameAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal userState As Object)
            If (Me.GetCloudNameOperationCompleted Is Nothing) Then
                Me.GetCloudNameOperationCompleted = AddressOf Me.OnGetCloudNameOperationCompleted
            End If
            Me.InvokeAsync("GetCloudName", New Object() {AccessToken, ID_Cloud}, Me.GetCloudNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the results array, untouched, into GetCloudNameCompletedEventArgs; the string is
        ''' extracted there, not here.
        ''' </summary>
        Private Sub OnGetCloudNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCloudNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCloudNameCompleted(Me, New GetCloudNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three arguments in the order token, cloud number, IsForSync. The flag is sent as an XML
        ''' boolean element and forwarded without interpretation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/CanUploadData", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanUploadData(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean) As Boolean
            Dim results() As Object = Me.Invoke("CanUploadData", New Object() {AccessToken, ID_Cloud, IsForSync})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CanUploadDataAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean)
            Me.CanUploadDataAsync(AccessToken, ID_Cloud, IsForSync, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument order here must match the synchronous method, because both calls go through
        ''' the same SoapDocumentMethod description.
        ''' </summary>
        Public Overloads Sub CanUploadDataAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal userState As Object)
            If (Me.CanUploadDataOperationCompleted Is Nothing) Then
                Me.CanUploadDataOperationCompleted = AddressOf Me.OnCanUploadDataOperationCompleted
            End If
            Me.InvokeAsync("CanUploadData", New Object() {AccessToken, ID_Cloud, IsForSync}, Me.CanUploadDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised only if a handler is attached; otherwise the completed call's results are
        ''' dropped.
        ''' </summary>
        Private Sub OnCanUploadDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanUploadDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanUploadDataCompleted(Me, New CanUploadDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters as CanUploadData under the CanDownloadData operation. The two differ
        ''' only in the name passed to Invoke, so a mistake in that string would send the other
        ''' operation's request without any error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/CanDownloadData", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CanDownloadData(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean) As Boolean
            Dim results() As Object = Me.Invoke("CanDownloadData", New Object() {AccessToken, ID_Cloud, IsForSync})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CanDownloadDataAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean)
            Me.CanDownloadDataAsync(AccessToken, ID_Cloud, IsForSync, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub CanDownloadDataAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal userState As Object)
            If (Me.CanDownloadDataOperationCompleted Is Nothing) Then
                Me.CanDownloadDataOperationCompleted = AddressOf Me.OnCanDownloadDataOperationCompleted
            End If
            Me.InvokeAsync("CanDownloadData", New Object() {AccessToken, ID_Cloud, IsForSync}, Me.CanDownloadDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Copies Results, Error, Cancelled and UserState into CanDownloadDataCompletedEventArgs in
        ''' that order.
        ''' </summary>
        Private Sub OnCanDownloadDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.CanDownloadDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CanDownloadDataCompleted(Me, New CanDownloadDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two-argument Boolean query in the same shape as CanSyncUser, sent as a separate
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/CloudLimitReached", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CloudLimitReached(ByVal AccessToken As String, ByVal ID_Cloud As Integer) As Boolean
            Dim results() As Object = Me.Invoke("CloudLimitReached", New Object() {AccessToken, ID_Cloud})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CloudLimitReachedAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer)
            Me.CloudLimitReachedAsync(AccessToken, ID_Cloud, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub CloudLimitReachedAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal userState As Object)
            If (Me.CloudLimitReachedOperationCompleted Is Nothing) Then
                Me.CloudLimitReachedOperationCompleted = AddressOf Me.OnCloudLimitReachedOperationCompleted
            End If
            Me.InvokeAsync("CloudLimitReached", New Object() {AccessToken, ID_Cloud}, Me.CloudLimitReachedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CloudLimitReachedCompleted only when someone subscribed.
        ''' </summary>
        Private Sub OnCloudLimitReachedOperationCompleted(ByVal arg As Object)
            If (Not (Me.CloudLimitReachedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CloudLimitReachedCompleted(Me, New CloudLimitReachedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation that takes a token but no cloud number, so it does not depend on an
        ''' ID_Cloud chosen earlier. The reply is deserialized into a new DataSet, and the cast
        ''' throws InvalidCastException if the first result is of another type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/GetClouds", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetClouds(ByVal AccessToken As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetClouds", New Object() {AccessToken})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCloudsAsync(ByVal AccessToken As String)
            Me.GetCloudsAsync(AccessToken, Nothing)
        End Sub
        
        ''' <summary>
        ''' The single-element array holds just the token.
        ''' </summary>
        Public Overloads Sub GetCloudsAsync(ByVal AccessToken As String, ByVal userState As Object)
            If (Me.GetCloudsOperationCompleted Is Nothing) Then
                Me.GetCloudsOperationCompleted = AddressOf Me.OnGetCloudsOperationCompleted
            End If
            Me.InvokeAsync("GetClouds", New Object() {AccessToken}, Me.GetCloudsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the deserialized DataSet, still inside the results array, to
        ''' GetCloudsCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetCloudsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCloudsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCloudsCompleted(Me, New GetCloudsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer rather than a Boolean. This method gives the number no meaning;
        ''' callers interpret the code themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/CheckLoginData", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckLoginData(ByVal AccessToken As String, ByVal ID_Cloud As Integer) As Integer
            Dim results() As Object = Me.Invoke("CheckLoginData", New Object() {AccessToken, ID_Cloud})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub CheckLoginDataAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer)
            Me.CheckLoginDataAsync(AccessToken, ID_Cloud, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub CheckLoginDataAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal userState As Object)
            If (Me.CheckLoginDataOperationCompleted Is Nothing) Then
                Me.CheckLoginDataOperationCompleted = AddressOf Me.OnCheckLoginDataOperationCompleted
            End If
            Me.InvokeAsync("CheckLoginData", New Object() {AccessToken, ID_Cloud}, Me.CheckLoginDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CheckLoginDataCompleted with the integer still boxed in the results array.
        ''' </summary>
        Private Sub OnCheckLoginDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckLoginDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckLoginDataCompleted(Me, New CheckLoginDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five arguments: token, cloud number, then GUID_Software, ComputerName and Description as
        ''' strings in that order. Because all three are String, swapping two of them at a call site
        ''' compiles and is sent without complaint.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/InsertComputerToCloud", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertComputerToCloud(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal GUID_Software As String, ByVal ComputerName As String, ByVal Description As String) As Integer
            Dim results() As Object = Me.Invoke("InsertComputerToCloud", New Object() {AccessToken, ID_Cloud, GUID_Software, ComputerName, Description})
            ' The single Integer answer is unboxed from the first result.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub InsertComputerToCloudAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal GUID_Software As String, ByVal ComputerName As String, ByVal Description As String)
            Me.InsertComputerToCloudAsync(AccessToken, ID_Cloud, GUID_Software, ComputerName, Description, Nothing)
        End Sub
        
        ''' <summary>
        ''' The array passed to InvokeAsync repeats the synchronous method's order exactly.
        ''' </summary>
        Public Overloads Sub InsertComputerToCloudAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal GUID_Software As String, ByVal ComputerName As String, ByVal Description As String, ByVal userState As Object)
            If (Me.InsertComputerToCloudOperationCompleted Is Nothing) Then
                Me.InsertComputerToCloudOperationCompleted = AddressOf Me.OnInsertComputerToCloudOperationCompleted
            End If
            Me.InvokeAsync("InsertComputerToCloud", New Object() {AccessToken, ID_Cloud, GUID_Software, ComputerName, Description}, Me.InsertComputerToCloudOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises InsertComputerToCloudCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnInsertComputerToCloudOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertComputerToCloudCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertComputerToCloudCompleted(Me, New InsertComputerToCloudCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet travels first, ahead of the token. A DataSet is written through its
        ''' IXmlSerializable implementation together with its schema, so large tables make the
        ''' request large. The reply is a DataSet deserialized from the response, a different object
        ''' from the one passed in.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DeleteData", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteData(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DeleteData", New Object() {oDataset, AccessToken, ID_Cloud, IsForSync})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DeleteDataAsync(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean)
            Me.DeleteDataAsync(oDataset, AccessToken, ID_Cloud, IsForSync, Nothing)
        End Sub
        
        ''' <summary>
        ''' The DataSet is serialized only when the request is sent, so changing it before the call
        ''' completes can affect what goes out.
        ''' </summary>
        Public Overloads Sub DeleteDataAsync(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal userState As Object)
            If (Me.DeleteDataOperationCompleted Is Nothing) Then
                Me.DeleteDataOperationCompleted = AddressOf Me.OnDeleteDataOperationCompleted
            End If
            Me.InvokeAsync("DeleteData", New Object() {oDataset, AccessToken, ID_Cloud, IsForSync}, Me.DeleteDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeleteDataCompleted with the returned DataSet inside the results array.
        ''' </summary>
        Private Sub OnDeleteDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteDataCompleted(Me, New DeleteDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation with no AccessToken, so it can be called before a token exists. The
        ''' four version parts are sent as separate integers: a version with parts 3, 1, 200 and 7
        ''' goes out as Version_Major 3, Version_Minor 1, Version_Build 200 and Version_Revision 7.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/IsVersionValid", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsVersionValid(ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer) As Boolean
            Dim results() As Object = Me.Invoke("IsVersionValid", New Object() {Version_Major, Version_Minor, Version_Build, Version_Revision})
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub IsVersionValidAsync(ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer)
            Me.IsVersionValidAsync(Version_Major, Version_Minor, Version_Build, Version_Revision, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub IsVersionValidAsync(ByVal Version_Major As Integer, ByVal Version_Minor As Integer, ByVal Version_Build As Integer, ByVal Version_Revision As Integer, ByVal userState As Object)
            If (Me.IsVersionValidOperationCompleted Is Nothing) Then
                Me.IsVersionValidOperationCompleted = AddressOf Me.OnIsVersionValidOperationCompleted
            End If
            Me.InvokeAsync("IsVersionValid", New Object() {Version_Major, Version_Minor, Version_Build, Version_Revision}, Me.IsVersionValidOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises IsVersionValidCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnIsVersionValidOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsVersionValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsVersionValidCompleted(Me, New IsVersionValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' One of the two eight-argument operations: DataSet, token, cloud number, IsForSync, then
        ''' TableName, FieldGUIDName, FieldIDName and DeleteSQL as plain strings. DeleteSQL is
        ''' forwarded as text exactly as the caller builds it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenToServerDependent", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenToServerDependent(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal FieldGUIDName As String, ByVal FieldIDName As String, ByVal DeleteSQL As String) As Boolean
            Dim results() As Object = Me.Invoke("DatenToServerDependent", New Object() {oDataset, AccessToken, ID_Cloud, IsForSync, TableName, FieldGUIDName, FieldIDName, DeleteSQL})
            ' Unlike DatenToServer, this operation answers with a Boolean, not a DataSet.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenToServerDependentAsync(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal FieldGUIDName As String, ByVal FieldIDName As String, ByVal DeleteSQL As String)
            Me.DatenToServerDependentAsync(oDataset, AccessToken, ID_Cloud, IsForSync, TableName, FieldGUIDName, FieldIDName, DeleteSQL, Nothing)
        End Sub
        
        ''' <summary>
        ''' The eight-element array must keep the same order as the synchronous call.
        ''' </summary>
        Public Overloads Sub DatenToServerDependentAsync(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal FieldGUIDName As String, ByVal FieldIDName As String, ByVal DeleteSQL As String, ByVal userState As Object)
            If (Me.DatenToServerDependentOperationCompleted Is Nothing) Then
                Me.DatenToServerDependentOperationCompleted = AddressOf Me.OnDatenToServerDependentOperationCompleted
            End If
            Me.InvokeAsync("DatenToServerDependent", New Object() {oDataset, AccessToken, ID_Cloud, IsForSync, TableName, FieldGUIDName, FieldIDName, DeleteSQL}, Me.DatenToServerDependentOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenToServerDependentCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDatenToServerDependentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenToServerDependentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenToServerDependentCompleted(Me, New DatenToServerDependentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven arguments. It differs from DatenToServerDependent by having no DeleteSQL and by
        ''' returning a DataSet instead of a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenToServer", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenToServer(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal FieldGUIDName As String, ByVal FieldIDName As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DatenToServer", New Object() {oDataset, AccessToken, ID_Cloud, IsForSync, TableName, FieldGUIDName, FieldIDName})
            ' A reply of another type would throw InvalidCastException here, after the request has
            ' already been processed remotely.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenToServerAsync(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal FieldGUIDName As String, ByVal FieldIDName As String)
            Me.DatenToServerAsync(oDataset, AccessToken, ID_Cloud, IsForSync, TableName, FieldGUIDName, FieldIDName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DatenToServerAsync(ByVal oDataset As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal FieldGUIDName As String, ByVal FieldIDName As String, ByVal userState As Object)
            If (Me.DatenToServerOperationCompleted Is Nothing) Then
                Me.DatenToServerOperationCompleted = AddressOf Me.OnDatenToServerOperationCompleted
            End If
            Me.InvokeAsync("DatenToServer", New Object() {oDataset, AccessToken, ID_Cloud, IsForSync, TableName, FieldGUIDName, FieldIDName}, Me.DatenToServerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenToServerCompleted with the returned DataSet inside the results array.
        ''' </summary>
        Private Sub OnDatenToServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenToServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenToServerCompleted(Me, New DatenToServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' StartDate comes first and is written as an xs:dateTime. A Local value carries its UTC
        ''' offset, a Utc value a trailing Z, and an Unspecified value no offset. The same clock
        ''' time can therefore mean different instants to the server depending on how the caller
        ''' created the Date.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DeletedRecordsFromServer", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletedRecordsFromServer(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DeletedRecordsFromServer", New Object() {StartDate, AccessToken, ID_Cloud, IsForSync})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DeletedRecordsFromServerAsync(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean)
            Me.DeletedRecordsFromServerAsync(StartDate, AccessToken, ID_Cloud, IsForSync, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DeletedRecordsFromServerAsync(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal userState As Object)
            If (Me.DeletedRecordsFromServerOperationCompleted Is Nothing) Then
                Me.DeletedRecordsFromServerOperationCompleted = AddressOf Me.OnDeletedRecordsFromServerOperationCompleted
            End If
            Me.InvokeAsync("DeletedRecordsFromServer", New Object() {StartDate, AccessToken, ID_Cloud, IsForSync}, Me.DeletedRecordsFromServerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeletedRecordsFromServerCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDeletedRecordsFromServerOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletedRecordsFromServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletedRecordsFromServerCompleted(Me, New DeletedRecordsFromServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes exactly the same four arguments as DeletedRecordsFromServer and differs only in
        ''' the operation name, so the same Date rules apply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DeletedRecordsFromServerWithRestore", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletedRecordsFromServerWithRestore(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DeletedRecordsFromServerWithRestore", New Object() {StartDate, AccessToken, ID_Cloud, IsForSync})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DeletedRecordsFromServerWithRestoreAsync(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean)
            Me.DeletedRecordsFromServerWithRestoreAsync(StartDate, AccessToken, ID_Cloud, IsForSync, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field, separate from DeletedRecordsFromServer, so completions of
        ''' the two operations never reach each other's event.
        ''' </summary>
        Public Overloads Sub DeletedRecordsFromServerWithRestoreAsync(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal userState As Object)
            If (Me.DeletedRecordsFromServerWithRestoreOperationCompleted Is Nothing) Then
                Me.DeletedRecordsFromServerWithRestoreOperationCompleted = AddressOf Me.OnDeletedRecordsFromServerWithRestoreOperationCompleted
            End If
            Me.InvokeAsync("DeletedRecordsFromServerWithRestore", New Object() {StartDate, AccessToken, ID_Cloud, IsForSync}, Me.DeletedRecordsFromServerWithRestoreOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DeletedRecordsFromServerWithRestoreCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDeletedRecordsFromServerWithRestoreOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeletedRecordsFromServerWithRestoreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeletedRecordsFromServerWithRestoreCompleted(Me, New DeletedRecordsFromServerWithRestoreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' WhereClause is sent first and passed on unchanged as a string, followed by the token,
        ''' cloud number, IsForSync, TableName and IDField.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenFromServerIDsByQuery", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenFromServerIDsByQuery(ByVal WhereClause As String, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DatenFromServerIDsByQuery", New Object() {WhereClause, AccessToken, ID_Cloud, IsForSync, TableName, IDField})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenFromServerIDsByQueryAsync(ByVal WhereClause As String, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String)
            Me.DatenFromServerIDsByQueryAsync(WhereClause, AccessToken, ID_Cloud, IsForSync, TableName, IDField, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DatenFromServerIDsByQueryAsync(ByVal WhereClause As String, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String, ByVal userState As Object)
            If (Me.DatenFromServerIDsByQueryOperationCompleted Is Nothing) Then
                Me.DatenFromServerIDsByQueryOperationCompleted = AddressOf Me.OnDatenFromServerIDsByQueryOperationCompleted
            End If
            Me.InvokeAsync("DatenFromServerIDsByQuery", New Object() {WhereClause, AccessToken, ID_Cloud, IsForSync, TableName, IDField}, Me.DatenFromServerIDsByQueryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenFromServerIDsByQueryCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDatenFromServerIDsByQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenFromServerIDsByQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenFromServerIDsByQueryCompleted(Me, New DatenFromServerIDsByQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a string array. CType on Nothing yields Nothing, so a missing array is not
        ''' turned into an empty one and callers must check before iterating.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/GetRequiredItems", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRequiredItems(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String) As String()
            Dim results() As Object = Me.Invoke("GetRequiredItems", New Object() {AccessToken, ID_Cloud, IsForSync, TableName})
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetRequiredItemsAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String)
            Me.GetRequiredItemsAsync(AccessToken, ID_Cloud, IsForSync, TableName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub GetRequiredItemsAsync(ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal userState As Object)
            If (Me.GetRequiredItemsOperationCompleted Is Nothing) Then
                Me.GetRequiredItemsOperationCompleted = AddressOf Me.OnGetRequiredItemsOperationCompleted
            End If
            Me.InvokeAsync("GetRequiredItems", New Object() {AccessToken, ID_Cloud, IsForSync, TableName}, Me.GetRequiredItemsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetRequiredItemsCompleted with the array still inside the results array.
        ''' </summary>
        Private Sub OnGetRequiredItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRequiredItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRequiredItemsCompleted(Me, New GetRequiredItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DataSet of IDs first, then the token, cloud number and IsForSync, followed by
        ''' three names as strings: IDFieldName, TableNameMapping and TableNameMappingParents.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/GetMappingParents", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMappingParents(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal IDFieldName As String, ByVal TableNameMapping As String, ByVal TableNameMappingParents As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetMappingParents", New Object() {oDatasetIDs, AccessToken, ID_Cloud, IsForSync, IDFieldName, TableNameMapping, TableNameMappingParents})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetMappingParentsAsync(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal IDFieldName As String, ByVal TableNameMapping As String, ByVal TableNameMappingParents As String)
            Me.GetMappingParentsAsync(oDatasetIDs, AccessToken, ID_Cloud, IsForSync, IDFieldName, TableNameMapping, TableNameMappingParents, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub GetMappingParentsAsync(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal IDFieldName As String, ByVal TableNameMapping As String, ByVal TableNameMappingParents As String, ByVal userState As Object)
            If (Me.GetMappingParentsOperationCompleted Is Nothing) Then
                Me.GetMappingParentsOperationCompleted = AddressOf Me.OnGetMappingParentsOperationCompleted
            End If
            Me.InvokeAsync("GetMappingParents", New Object() {oDatasetIDs, AccessToken, ID_Cloud, IsForSync, IDFieldName, TableNameMapping, TableNameMappingParents}, Me.GetMappingParentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetMappingParentsCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnGetMappingParentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMappingParentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMappingParentsCompleted(Me, New GetMappingParentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The other eight-argument operation. After the ID DataSet, token, cloud number and
        ''' IsForSync come two table names and two field names in main-then-dependent order.
        ''' Swapping the pairs still compiles, since all four are String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenFromServerDependent", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenFromServerDependent(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableNameMain As String, ByVal TableNameDependent As String, ByVal IDFieldMain As String, ByVal IDFieldDependent As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DatenFromServerDependent", New Object() {oDatasetIDs, AccessToken, ID_Cloud, IsForSync, TableNameMain, TableNameDependent, IDFieldMain, IDFieldDependent})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenFromServerDependentAsync(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableNameMain As String, ByVal TableNameDependent As String, ByVal IDFieldMain As String, ByVal IDFieldDependent As String)
            Me.DatenFromServerDependentAsync(oDatasetIDs, AccessToken, ID_Cloud, IsForSync, TableNameMain, TableNameDependent, IDFieldMain, IDFieldDependent, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DatenFromServerDependentAsync(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableNameMain As String, ByVal TableNameDependent As String, ByVal IDFieldMain As String, ByVal IDFieldDependent As String, ByVal userState As Object)
            If (Me.DatenFromServerDependentOperationCompleted Is Nothing) Then
                Me.DatenFromServerDependentOperationCompleted = AddressOf Me.OnDatenFromServerDependentOperationCompleted
            End If
            Me.InvokeAsync("DatenFromServerDependent", New Object() {oDatasetIDs, AccessToken, ID_Cloud, IsForSync, TableNameMain, TableNameDependent, IDFieldMain, IDFieldDependent}, Me.DatenFromServerDependentOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenFromServerDependentCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDatenFromServerDependentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenFromServerDependentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenFromServerDependentCompleted(Me, New DatenFromServerDependentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a single StartDate, unlike the ...ByDatum operations, which take a start and an
        ''' end. It also carries IsForSync, TableName and IDField.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenFromServerByDate", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenFromServerByDate(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DatenFromServerByDate", New Object() {StartDate, AccessToken, ID_Cloud, IsForSync, TableName, IDField})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenFromServerByDateAsync(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String)
            Me.DatenFromServerByDateAsync(StartDate, AccessToken, ID_Cloud, IsForSync, TableName, IDField, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DatenFromServerByDateAsync(ByVal StartDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String, ByVal userState As Object)
            If (Me.DatenFromServerByDateOperationCompleted Is Nothing) Then
                Me.DatenFromServerByDateOperationCompleted = AddressOf Me.OnDatenFromServerByDateOperationCompleted
            End If
            Me.InvokeAsync("DatenFromServerByDate", New Object() {StartDate, AccessToken, ID_Cloud, IsForSync, TableName, IDField}, Me.DatenFromServerByDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenFromServerByDateCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDatenFromServerByDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenFromServerByDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenFromServerByDateCompleted(Me, New DatenFromServerByDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five arguments: StartDate, EndDate, token, cloud number and WhereClause, with no
        ''' IsForSync. This client does not check that StartDate lies before EndDate.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/GetNumItemsByDatum", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNumItemsByDatum(ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal WhereClause As String) As Integer
            Dim results() As Object = Me.Invoke("GetNumItemsByDatum", New Object() {StartDate, EndDate, AccessToken, ID_Cloud, WhereClause})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetNumItemsByDatumAsync(ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal WhereClause As String)
            Me.GetNumItemsByDatumAsync(StartDate, EndDate, AccessToken, ID_Cloud, WhereClause, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub GetNumItemsByDatumAsync(ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal WhereClause As String, ByVal userState As Object)
            If (Me.GetNumItemsByDatumOperationCompleted Is Nothing) Then
                Me.GetNumItemsByDatumOperationCompleted = AddressOf Me.OnGetNumItemsByDatumOperationCompleted
            End If
            Me.InvokeAsync("GetNumItemsByDatum", New Object() {StartDate, EndDate, AccessToken, ID_Cloud, WhereClause}, Me.GetNumItemsByDatumOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetNumItemsByDatumCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnGetNumItemsByDatumOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNumItemsByDatumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNumItemsByDatumCompleted(Me, New GetNumItemsByDatumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same five arguments in the same order as GetNumItemsByDatum but returns a
        ''' DataSet instead of a count.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenFromServerByDatum", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenFromServerByDatum(ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal WhereClause As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DatenFromServerByDatum", New Object() {StartDate, EndDate, AccessToken, ID_Cloud, WhereClause})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenFromServerByDatumAsync(ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal WhereClause As String)
            Me.DatenFromServerByDatumAsync(StartDate, EndDate, AccessToken, ID_Cloud, WhereClause, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DatenFromServerByDatumAsync(ByVal StartDate As Date, ByVal EndDate As Date, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal WhereClause As String, ByVal userState As Object)
            If (Me.DatenFromServerByDatumOperationCompleted Is Nothing) Then
                Me.DatenFromServerByDatumOperationCompleted = AddressOf Me.OnDatenFromServerByDatumOperationCompleted
            End If
            Me.InvokeAsync("DatenFromServerByDatum", New Object() {StartDate, EndDate, AccessToken, ID_Cloud, WhereClause}, Me.DatenFromServerByDatumOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenFromServerByDatumCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDatenFromServerByDatumOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenFromServerByDatumCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenFromServerByDatumCompleted(Me, New DatenFromServerByDatumCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DataSet of IDs with the token, cloud number and IsForSync, then TableName,
        ''' IDField and GUIDField as strings.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx/DatenFromServerByIDs", RequestNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", ResponseNamespace:="https://webservice.example/MBCS_Cloud/v3/MBCS_Cloud.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DatenFromServerByIDs(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String, ByVal GUIDField As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("DatenFromServerByIDs", New Object() {oDatasetIDs, AccessToken, ID_Cloud, IsForSync, TableName, IDField, GUIDField})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DatenFromServerByIDsAsync(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String, ByVal GUIDField As String)
            Me.DatenFromServerByIDsAsync(oDatasetIDs, AccessToken, ID_Cloud, IsForSync, TableName, IDField, GUIDField, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches the completion delegate on first use, then starts the call.
        ''' </summary>
        Public Overloads Sub DatenFromServerByIDsAsync(ByVal oDatasetIDs As System.Data.DataSet, ByVal AccessToken As String, ByVal ID_Cloud As Integer, ByVal IsForSync As Boolean, ByVal TableName As String, ByVal IDField As String, ByVal GUIDField As String, ByVal userState As Object)
            If (Me.DatenFromServerByIDsOperationCompleted Is Nothing) Then
                Me.DatenFromServerByIDsOperationCompleted = AddressOf Me.OnDatenFromServerByIDsOperationCompleted
            End If
            Me.InvokeAsync("DatenFromServerByIDs", New Object() {oDatasetIDs, AccessToken, ID_Cloud, IsForSync, TableName, IDField, GUIDField}, Me.DatenFromServerByIDsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DatenFromServerByIDsCompleted when a handler is attached.
        ''' </summary>
        Private Sub OnDatenFromServerByIDsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DatenFromServerByIDsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DatenFromServerByIDsCompleted(Me, New DatenFromServerByIDsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Re-exposes the base class's protected CancelAsync as Public. It finds the pending
        ''' asynchronous call by the userState given to its Async overload.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as local: the host must be LocalHost, compared
        ''' without regard to case, and the port must be 1024 or higher. Example: host LocalHost on
        ''' port 8080 gives True, the same host on the default HTTP port 80 gives False, and any
        ''' other host name gives False whatever its port. Both the constructor and the Url setter
        ''' rely on this test.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL is reported as not local instead of reaching the Uri constructor,
            ' which rejects Nothing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The string must be an absolute URI. A relative or malformed one makes the Uri
            ' constructor throw UriFormatException, which propagates out of the constructor or, in
            ' the case described there, out of the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port gives the scheme's default port when none is written. A LocalHost URL
            ' without a port is therefore judged by 80 for http or 443 for https and is never
            ' local. Only the literal host name counts; a numeric loopback address does not match.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            ' Reached for every other host, and for LocalHost on ports below 1024.
            Return false
        End Function
    End Class
    
End Namespace
