' Gives the program a client for a remote SOAP web service that deals with licenses, user
' sessions, import locks and short messages, sending each call over HTTP with the
' System.Web.Services client classes. Each remote operation appears three times. A blocking method
' packs its arguments in declared order into an object array for Invoke and casts element 0 of the
' reply. Two async overloads start InvokeAsync with a cached completion delegate, and that
' delegate later runs a private handler that raises the public Completed event only when a handler
' is attached. The constructor reads the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share one flag, so default credentials switched on
' automatically for a localhost endpoint are dropped again when the endpoint moves elsewhere.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_User_License

    ''' <summary>
    ''' The binding attribute names the SOAP binding and namespace that every method below belongs
    ''' to. DebuggerStepThrough makes the debugger step over these members rather than into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_User_LicenseSoap", [Namespace]:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx")>  _
    Public Class MBCS_User_License
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' There is one cached SendOrPostCallback per remote operation, sixteen in all. Each one
        ''' stays Nothing until the first async call of its operation creates it, and that same
        ''' delegate is reused for every later async call on this instance.
        ''' </summary>
        Private ExclusiveUserNameOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' The remaining callback fields follow the same pattern. Each points at its own handler,
        ''' so two operations sharing one field would deliver completions to the wrong event.
        ''' </summary>
        Private Import_StartOperationCompleted As System.Threading.SendOrPostCallback

        Private Import_StopOperationCompleted As System.Threading.SendOrPostCallback

        Private Import_CanStartOperationCompleted As System.Threading.SendOrPostCallback

        Private Import_RenewOperationCompleted As System.Threading.SendOrPostCallback

        Private HasImportOperationCompleted As System.Threading.SendOrPostCallback

        Private Messages_GetOperationCompleted As System.Threading.SendOrPostCallback

        Private Message_AddOperationCompleted As System.Threading.SendOrPostCallback

        Private GetUserDatasetOperationCompleted As System.Threading.SendOrPostCallback

        Private Session_LogOffOperationCompleted As System.Threading.SendOrPostCallback

        Private Session_RenewOperationCompleted As System.Threading.SendOrPostCallback

        Private Session_LogInOperationCompleted As System.Threading.SendOrPostCallback

        Private Licenses_CountOperationCompleted As System.Threading.SendOrPostCallback

        Private Licenses_UsedOperationCompleted As System.Threading.SendOrPostCallback

        Private Licenses_ValidToOperationCompleted As System.Threading.SendOrPostCallback

        Private HasLicenseOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once credentials were decided on purpose, either by any assignment through the
        ''' shadowed UseDefaultCredentials or by the constructor finding a non-local endpoint. False
        ''' only while the constructor's automatic choice for a local endpoint is in force, which is
        ''' the only state in which the Url setter switches credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Reads the endpoint, then decides credentials. A local endpoint gets the process's
        ''' default credentials automatically and stays open to the Url setter's reset; a remote one
        ''' keeps the base default and locks that choice in.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, not the base property
            ' directly.
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_User_License_MBCS_User_License
            ' Local means host "localhost" in any letter case on a port of 1024 or above.
            ' Localhost on port 8080 qualifies; localhost with no port written (so port 80) does
            ' not, and neither does 127.0.0.1. A setting that is not a valid absolute URI makes
            ' New Uri throw here, so construction fails instead of the first call.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed setter, which sets
                ' useDefaultCredentialsSetExplicitly to True. The next line must therefore come
                ' after it to mark the choice as automatic. With the two lines swapped the flag
                ' would stay True and the Url setter would never undo the credentials.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote endpoint marks credentials as decided, so later Url changes never touch
                ' UseDefaultCredentials on this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows hides the base property only for callers that hold this class type. Code that
        ''' sets Url through a reference typed as a base class reaches MyBase.Url directly and skips
        ''' the credential reset below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Resets credentials only when all three conditions hold: the current endpoint is
                ' local, the constructor turned credentials on by itself, and the new endpoint is
                ' not local. For example, constructed on localhost:8080 and then pointed at a
                ' remote host, default credentials go off; pointed at localhost:9000 instead, they
                ' stay on. The old URL must be tested before the assignment below overwrites it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property, not the shadowed one, so the flag stays False.
                    ' Nothing in this setter turns credentials back on if Url later returns to a
                    ' local address.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Stored last, so the checks above compared the old and new endpoints rather than
                ' the new one twice.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment marks the choice as explicit, even False or the value already in effect.
        ''' After that, Url changes no longer alter credentials.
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
        ''' One event per operation, raised when an async call finishes. If no handler is attached
        ''' when the reply arrives, that call's outcome is dropped, including any error.
        ''' </summary>
        Public Event ExclusiveUserNameCompleted As ExclusiveUserNameCompletedEventHandler

        Public Event Import_StartCompleted As Import_StartCompletedEventHandler

        Public Event Import_StopCompleted As Import_StopCompletedEventHandler

        Public Event Import_CanStartCompleted As Import_CanStartCompletedEventHandler

        Public Event Import_RenewCompleted As Import_RenewCompletedEventHandler

        Public Event HasImportCompleted As HasImportCompletedEventHandler

        Public Event Messages_GetCompleted As Messages_GetCompletedEventHandler

        Public Event Message_AddCompleted As Message_AddCompletedEventHandler

        Public Event GetUserDatasetCompleted As GetUserDatasetCompletedEventHandler

        Public Event Session_LogOffCompleted As Session_LogOffCompletedEventHandler

        Public Event Session_RenewCompleted As Session_RenewCompletedEventHandler

        Public Event Session_LogInCompleted As Session_LogInCompletedEventHandler

        Public Event Licenses_CountCompleted As Licenses_CountCompletedEventHandler

        Public Event Licenses_UsedCompleted As Licenses_UsedCompletedEventHandler

        Public Event Licenses_ValidToCompleted As Licenses_ValidToCompletedEventHandler

        Public Event HasLicenseCompleted As HasLicenseCompletedEventHandler

        ''' <summary>
        ''' Document/literal with Wrapped parameters means the request body is one element named
        ''' after the operation, in the request namespace, with one child per parameter. The first
        ''' string is the SOAPAction value, split across two literals only for line length.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/ExclusiveUserNa" &
            "me", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function ExclusiveUserName(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String) As String
            ' Invoke finds this method's SOAP metadata by the name "ExclusiveUserName" and matches
            ' array elements to parameters by position, so the array must list them in declared
            ' order. It blocks until the reply arrives, and a SOAP fault or transport error is
            ' thrown rather than returned.
            Dim results() As Object = Me.Invoke("ExclusiveUserName", New Object() {AccessToken, AppType, DataBaseName})
            ' Element 0 of results holds the deserialized return value; a reply without a value
            ' gives Nothing here.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Passes Nothing as user state. Completed handlers then cannot tell concurrent calls of
        ''' this operation apart by UserState, and CancelAsync has no distinct object to target them
        ''' with.
        ''' </summary>
        Public Overloads Sub ExclusiveUserNameAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String)
            Me.ExclusiveUserNameAsync(AccessToken, AppType, DataBaseName, Nothing)
        End Sub

        Public Overloads Sub ExclusiveUserNameAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal userState As Object)
            ' Creates the completion delegate only on first use; later async calls reuse the
            ' cached instance.
            If (Me.ExclusiveUserNameOperationCompleted Is Nothing) Then
                Me.ExclusiveUserNameOperationCompleted = AddressOf Me.OnExclusiveUserNameOperationCompleted
            End If
            ' Returns at once. When the reply, a fault or a cancellation arrives, the base class
            ' calls the cached delegate with an InvokeCompletedEventArgs carrying the results,
            ' error, cancelled flag and userState.
            Me.InvokeAsync("ExclusiveUserName", New Object() {AccessToken, AppType, DataBaseName}, Me.ExclusiveUserNameOperationCompleted, userState)
        End Sub

        Private Sub OnExclusiveUserNameOperationCompleted(ByVal arg As Object)
            ' ExclusiveUserNameCompletedEvent is the backing delegate field Visual Basic creates
            ' for the event. Testing it skips building event args when no handler is attached.
            If (Not (Me.ExclusiveUserNameCompletedEvent) Is Nothing) Then
                ' The base class passes InvokeCompletedEventArgs as this callback's argument, and
                ' the cast relies on that.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the raw results array on together with the error, the cancellation flag
                ' and the caller's userState, and raises the event with this proxy as sender.
                RaiseEvent ExclusiveUserNameCompleted(Me, New ExclusiveUserNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Import_Start", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Import_Start(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String) As Boolean
            ' Arguments go in the order AccessToken, AppType, OSUserName, DataBaseName, matching
            ' the declaration. The Boolean is cast straight from element 0, so a reply without a
            ' value would read as False.
            Dim results() As Object = Me.Invoke("Import_Start", New Object() {AccessToken, AppType, OSUserName, DataBaseName})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub Import_StartAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String)
            Me.Import_StartAsync(AccessToken, AppType, OSUserName, DataBaseName, Nothing)
        End Sub

        ''' <summary>
        ''' Takes the same four arguments as the blocking call plus userState, which comes back
        ''' unchanged in the event args so a handler can match the reply to its request.
        ''' </summary>
        Public Overloads Sub Import_StartAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String, ByVal userState As Object)
            If (Me.Import_StartOperationCompleted Is Nothing) Then
                Me.Import_StartOperationCompleted = AddressOf Me.OnImport_StartOperationCompleted
            End If
            ' Sends the same array as the blocking call. The delegate created above routes
            ' completion to OnImport_StartOperationCompleted.
            Me.InvokeAsync("Import_Start", New Object() {AccessToken, AppType, OSUserName, DataBaseName}, Me.Import_StartOperationCompleted, userState)
        End Sub

        Private Sub OnImport_StartOperationCompleted(ByVal arg As Object)
            ' Without a handler on Import_StartCompleted, the program never learns the Boolean
            ' answer of an async start.
            If (Not (Me.Import_StartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Import_StartCompleted(Me, New Import_StartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Import_Stop", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Import_Stop(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String) As Boolean
            ' Import_Stop sends no OSUserName, only the token, AppType and database name, in that
            ' order.
            Dim results() As Object = Me.Invoke("Import_Stop", New Object() {AccessToken, AppType, DataBaseName})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub Import_StopAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String)
            Me.Import_StopAsync(AccessToken, AppType, DataBaseName, Nothing)
        End Sub

        Public Overloads Sub Import_StopAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal userState As Object)
            If (Me.Import_StopOperationCompleted Is Nothing) Then
                Me.Import_StopOperationCompleted = AddressOf Me.OnImport_StopOperationCompleted
            End If
            Me.InvokeAsync("Import_Stop", New Object() {AccessToken, AppType, DataBaseName}, Me.Import_StopOperationCompleted, userState)
        End Sub

        Private Sub OnImport_StopOperationCompleted(ByVal arg As Object)
            If (Not (Me.Import_StopCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Import_StopCompleted(Me, New Import_StopCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Import_CanStar" &
            "t", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Import_CanStart(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String) As Boolean
            ' Sends the same four arguments as Import_Start but under its own SOAP action; the
            ' Boolean comes directly from the reply.
            Dim results() As Object = Me.Invoke("Import_CanStart", New Object() {AccessToken, AppType, OSUserName, DataBaseName})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub Import_CanStartAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String)
            Me.Import_CanStartAsync(AccessToken, AppType, OSUserName, DataBaseName, Nothing)
        End Sub

        Public Overloads Sub Import_CanStartAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String, ByVal userState As Object)
            If (Me.Import_CanStartOperationCompleted Is Nothing) Then
                Me.Import_CanStartOperationCompleted = AddressOf Me.OnImport_CanStartOperationCompleted
            End If
            Me.InvokeAsync("Import_CanStart", New Object() {AccessToken, AppType, OSUserName, DataBaseName}, Me.Import_CanStartOperationCompleted, userState)
        End Sub

        Private Sub OnImport_CanStartOperationCompleted(ByVal arg As Object)
            If (Not (Me.Import_CanStartCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Import_CanStartCompleted(Me, New Import_CanStartCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Import_Renew", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Import_Renew(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String) As Boolean
            ' Import_Renew uses Import_Start's parameter list and order, so the two arrays must
            ' stay aligned with their declarations if either changes.
            Dim results() As Object = Me.Invoke("Import_Renew", New Object() {AccessToken, AppType, OSUserName, DataBaseName})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub Import_RenewAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String)
            Me.Import_RenewAsync(AccessToken, AppType, OSUserName, DataBaseName, Nothing)
        End Sub

        Public Overloads Sub Import_RenewAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal OSUserName As String, ByVal DataBaseName As String, ByVal userState As Object)
            If (Me.Import_RenewOperationCompleted Is Nothing) Then
                Me.Import_RenewOperationCompleted = AddressOf Me.OnImport_RenewOperationCompleted
            End If
            Me.InvokeAsync("Import_Renew", New Object() {AccessToken, AppType, OSUserName, DataBaseName}, Me.Import_RenewOperationCompleted, userState)
        End Sub

        Private Sub OnImport_RenewOperationCompleted(ByVal arg As Object)
            If (Not (Me.Import_RenewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Import_RenewCompleted(Me, New Import_RenewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/HasImport", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function HasImport(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String) As Boolean
            ' HasImport sends three arguments and returns the server's Boolean cast from element
            ' 0.
            Dim results() As Object = Me.Invoke("HasImport", New Object() {AccessToken, AppType, DataBaseName})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub HasImportAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String)
            Me.HasImportAsync(AccessToken, AppType, DataBaseName, Nothing)
        End Sub

        Public Overloads Sub HasImportAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal userState As Object)
            If (Me.HasImportOperationCompleted Is Nothing) Then
                Me.HasImportOperationCompleted = AddressOf Me.OnHasImportOperationCompleted
            End If
            Me.InvokeAsync("HasImport", New Object() {AccessToken, AppType, DataBaseName}, Me.HasImportOperationCompleted, userState)
        End Sub

        Private Sub OnHasImportOperationCompleted(ByVal arg As Object)
            If (Not (Me.HasImportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent HasImportCompleted(Me, New HasImportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Messages_Get", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Messages_Get(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String) As String()
            ' The reply is cast to String(). An empty list and an absent one are distinct: one
            ' gives a zero-length array, the other Nothing, depending on what the server sends.
            Dim results() As Object = Me.Invoke("Messages_Get", New Object() {AccessToken, AppType, DataBaseName})
            Return CType(results(0), String())
        End Function

        Public Overloads Sub Messages_GetAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String)
            Me.Messages_GetAsync(AccessToken, AppType, DataBaseName, Nothing)
        End Sub

        Public Overloads Sub Messages_GetAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal userState As Object)
            If (Me.Messages_GetOperationCompleted Is Nothing) Then
                Me.Messages_GetOperationCompleted = AddressOf Me.OnMessages_GetOperationCompleted
            End If
            Me.InvokeAsync("Messages_Get", New Object() {AccessToken, AppType, DataBaseName}, Me.Messages_GetOperationCompleted, userState)
        End Sub

        Private Sub OnMessages_GetOperationCompleted(ByVal arg As Object)
            If (Not (Me.Messages_GetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Messages_GetCompleted(Me, New Messages_GetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Message_Add", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Message_Add(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal Message As String, ByVal ValidMinutes As Integer) As Integer
            ' ValidMinutes goes last, after the message text. The Integer is cast from element 0,
            ' so a reply without a value would read as 0.
            Dim results() As Object = Me.Invoke("Message_Add", New Object() {AccessToken, AppType, DataBaseName, Message, ValidMinutes})
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub Message_AddAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal Message As String, ByVal ValidMinutes As Integer)
            Me.Message_AddAsync(AccessToken, AppType, DataBaseName, Message, ValidMinutes, Nothing)
        End Sub

        ''' <summary>
        ''' Repeats the five-element array of the blocking call, so both paths send identical
        ''' requests.
        ''' </summary>
        Public Overloads Sub Message_AddAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal DataBaseName As String, ByVal Message As String, ByVal ValidMinutes As Integer, ByVal userState As Object)
            If (Me.Message_AddOperationCompleted Is Nothing) Then
                Me.Message_AddOperationCompleted = AddressOf Me.OnMessage_AddOperationCompleted
            End If
            Me.InvokeAsync("Message_Add", New Object() {AccessToken, AppType, DataBaseName, Message, ValidMinutes}, Me.Message_AddOperationCompleted, userState)
        End Sub

        Private Sub OnMessage_AddOperationCompleted(ByVal arg As Object)
            If (Not (Me.Message_AddCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Message_AddCompleted(Me, New Message_AddCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/GetUserDataset", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function GetUserDataset(ByVal AccessToken As String, ByVal AppType As Integer) As System.Data.DataSet
            ' The result comes back as a serialized DataSet and is cast back to that type. This
            ' operation and the license queries below send only the token and AppType.
            Dim results() As Object = Me.Invoke("GetUserDataset", New Object() {AccessToken, AppType})
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub GetUserDatasetAsync(ByVal AccessToken As String, ByVal AppType As Integer)
            Me.GetUserDatasetAsync(AccessToken, AppType, Nothing)
        End Sub

        Public Overloads Sub GetUserDatasetAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal userState As Object)
            If (Me.GetUserDatasetOperationCompleted Is Nothing) Then
                Me.GetUserDatasetOperationCompleted = AddressOf Me.OnGetUserDatasetOperationCompleted
            End If
            Me.InvokeAsync("GetUserDataset", New Object() {AccessToken, AppType}, Me.GetUserDatasetOperationCompleted, userState)
        End Sub

        Private Sub OnGetUserDatasetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserDatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserDatasetCompleted(Me, New GetUserDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Session_LogOff", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Session_LogOff(ByVal AccessToken As String, ByVal AppType As Integer, ByVal ID_Session As Integer) As Boolean
            ' ID_Session travels as the third element; the call returns whatever Boolean the
            ' server reports.
            Dim results() As Object = Me.Invoke("Session_LogOff", New Object() {AccessToken, AppType, ID_Session})
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' With no userState given, overlapping log-off calls cannot be told apart in the Completed
        ''' event.
        ''' </summary>
        Public Overloads Sub Session_LogOffAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal ID_Session As Integer)
            Me.Session_LogOffAsync(AccessToken, AppType, ID_Session, Nothing)
        End Sub

        Public Overloads Sub Session_LogOffAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal ID_Session As Integer, ByVal userState As Object)
            If (Me.Session_LogOffOperationCompleted Is Nothing) Then
                Me.Session_LogOffOperationCompleted = AddressOf Me.OnSession_LogOffOperationCompleted
            End If
            Me.InvokeAsync("Session_LogOff", New Object() {AccessToken, AppType, ID_Session}, Me.Session_LogOffOperationCompleted, userState)
        End Sub

        Private Sub OnSession_LogOffOperationCompleted(ByVal arg As Object)
            If (Not (Me.Session_LogOffCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Session_LogOffCompleted(Me, New Session_LogOffCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Session_Renew", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Session_Renew(ByVal AccessToken As String, ByVal AppType As Integer, ByVal ID_Session As Integer, ByVal DataBaseName As String, ByVal DataBaseUserName As String, ByVal IsExclusive As Boolean) As Boolean
            ' Six arguments in this fixed order, with IsExclusive sent as a Boolean in the last
            ' position.
            Dim results() As Object = Me.Invoke("Session_Renew", New Object() {AccessToken, AppType, ID_Session, DataBaseName, DataBaseUserName, IsExclusive})
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub Session_RenewAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal ID_Session As Integer, ByVal DataBaseName As String, ByVal DataBaseUserName As String, ByVal IsExclusive As Boolean)
            Me.Session_RenewAsync(AccessToken, AppType, ID_Session, DataBaseName, DataBaseUserName, IsExclusive, Nothing)
        End Sub

        Public Overloads Sub Session_RenewAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal ID_Session As Integer, ByVal DataBaseName As String, ByVal DataBaseUserName As String, ByVal IsExclusive As Boolean, ByVal userState As Object)
            If (Me.Session_RenewOperationCompleted Is Nothing) Then
                Me.Session_RenewOperationCompleted = AddressOf Me.OnSession_RenewOperationCompleted
            End If
            ' The async overload builds the same six-element array, so both paths call the service
            ' identically.
            Me.InvokeAsync("Session_Renew", New Object() {AccessToken, AppType, ID_Session, DataBaseName, DataBaseUserName, IsExclusive}, Me.Session_RenewOperationCompleted, userState)
        End Sub

        Private Sub OnSession_RenewOperationCompleted(ByVal arg As Object)
            If (Not (Me.Session_RenewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Session_RenewCompleted(Me, New Session_RenewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Session_LogIn", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Session_LogIn(ByVal AccessToken As String, ByVal AppType As Integer, ByVal MaschineName As String, ByVal OSUserName As String) As Vertraege.MBCS_Session_License_Data
            ' The reply is deserialized by the XML serializer into
            ' Vertraege.MBCS_Session_License_Data and cast from element 0. MaschineName is spelt
            ' as it stands because it is also the parameter name sent on the wire.
            Dim results() As Object = Me.Invoke("Session_LogIn", New Object() {AccessToken, AppType, MaschineName, OSUserName})
            Return CType(results(0), Vertraege.MBCS_Session_License_Data)
        End Function

        Public Overloads Sub Session_LogInAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal MaschineName As String, ByVal OSUserName As String)
            Me.Session_LogInAsync(AccessToken, AppType, MaschineName, OSUserName, Nothing)
        End Sub

        Public Overloads Sub Session_LogInAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal MaschineName As String, ByVal OSUserName As String, ByVal userState As Object)
            If (Me.Session_LogInOperationCompleted Is Nothing) Then
                Me.Session_LogInOperationCompleted = AddressOf Me.OnSession_LogInOperationCompleted
            End If
            Me.InvokeAsync("Session_LogIn", New Object() {AccessToken, AppType, MaschineName, OSUserName}, Me.Session_LogInOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' As with the other handlers, a login started asynchronously has its result object
        ''' delivered only through Session_LogInCompleted.
        ''' </summary>
        Private Sub OnSession_LogInOperationCompleted(ByVal arg As Object)
            If (Not (Me.Session_LogInCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Session_LogInCompleted(Me, New Session_LogInCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Licenses_Count", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Licenses_Count(ByVal AccessToken As String, ByVal AppType As Integer) As Integer
            ' Licenses_Count and Licenses_Used both cast an Integer from element 0.
            Dim results() As Object = Me.Invoke("Licenses_Count", New Object() {AccessToken, AppType})
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub Licenses_CountAsync(ByVal AccessToken As String, ByVal AppType As Integer)
            Me.Licenses_CountAsync(AccessToken, AppType, Nothing)
        End Sub

        Public Overloads Sub Licenses_CountAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal userState As Object)
            If (Me.Licenses_CountOperationCompleted Is Nothing) Then
                Me.Licenses_CountOperationCompleted = AddressOf Me.OnLicenses_CountOperationCompleted
            End If
            Me.InvokeAsync("Licenses_Count", New Object() {AccessToken, AppType}, Me.Licenses_CountOperationCompleted, userState)
        End Sub

        Private Sub OnLicenses_CountOperationCompleted(ByVal arg As Object)
            If (Not (Me.Licenses_CountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Licenses_CountCompleted(Me, New Licenses_CountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Licenses_Used", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Licenses_Used(ByVal AccessToken As String, ByVal AppType As Integer) As Integer
            Dim results() As Object = Me.Invoke("Licenses_Used", New Object() {AccessToken, AppType})
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub Licenses_UsedAsync(ByVal AccessToken As String, ByVal AppType As Integer)
            Me.Licenses_UsedAsync(AccessToken, AppType, Nothing)
        End Sub

        Public Overloads Sub Licenses_UsedAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal userState As Object)
            If (Me.Licenses_UsedOperationCompleted Is Nothing) Then
                Me.Licenses_UsedOperationCompleted = AddressOf Me.OnLicenses_UsedOperationCompleted
            End If
            Me.InvokeAsync("Licenses_Used", New Object() {AccessToken, AppType}, Me.Licenses_UsedOperationCompleted, userState)
        End Sub

        Private Sub OnLicenses_UsedOperationCompleted(ByVal arg As Object)
            If (Not (Me.Licenses_UsedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Licenses_UsedCompleted(Me, New Licenses_UsedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/Licenses_ValidTo", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function Licenses_ValidTo(ByVal AccessToken As String, ByVal AppType As Integer) As String
            ' Licenses_ValidTo returns its value as a String, not a date, so any parsing is left
            ' to the caller.
            Dim results() As Object = Me.Invoke("Licenses_ValidTo", New Object() {AccessToken, AppType})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub Licenses_ValidToAsync(ByVal AccessToken As String, ByVal AppType As Integer)
            Me.Licenses_ValidToAsync(AccessToken, AppType, Nothing)
        End Sub

        Public Overloads Sub Licenses_ValidToAsync(ByVal AccessToken As String, ByVal AppType As Integer, ByVal userState As Object)
            If (Me.Licenses_ValidToOperationCompleted Is Nothing) Then
                Me.Licenses_ValidToOperationCompleted = AddressOf Me.OnLicenses_ValidToOperationCompleted
            End If
            Me.InvokeAsync("Licenses_ValidTo", New Object() {AccessToken, AppType}, Me.Licenses_ValidToOperationCompleted, userState)
        End Sub

        Private Sub OnLicenses_ValidToOperationCompleted(ByVal arg As Object)
            If (Not (Me.Licenses_ValidToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Licenses_ValidToCompleted(Me, New Licenses_ValidToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx/HasLicense", RequestNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", ResponseNamespace:="https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>
        Public Function HasLicense(ByVal AccessToken As String, ByVal GUID_Application As String, ByVal AppType As Integer, ByVal MaschineName As String) As Vertraege.MBCS_User_License_Data
            ' Here GUID_Application sits between AccessToken and AppType, unlike the other
            ' operations, where AppType comes second. The array must keep exactly this order.
            Dim results() As Object = Me.Invoke("HasLicense", New Object() {AccessToken, GUID_Application, AppType, MaschineName})
            Return CType(results(0), Vertraege.MBCS_User_License_Data)
        End Function

        Public Overloads Sub HasLicenseAsync(ByVal AccessToken As String, ByVal GUID_Application As String, ByVal AppType As Integer, ByVal MaschineName As String)
            Me.HasLicenseAsync(AccessToken, GUID_Application, AppType, MaschineName, Nothing)
        End Sub

        Public Overloads Sub HasLicenseAsync(ByVal AccessToken As String, ByVal GUID_Application As String, ByVal AppType As Integer, ByVal MaschineName As String, ByVal userState As Object)
            If (Me.HasLicenseOperationCompleted Is Nothing) Then
                Me.HasLicenseOperationCompleted = AddressOf Me.OnHasLicenseOperationCompleted
            End If
            ' Repeats that order, with GUID_Application second, for the async request.
            Me.InvokeAsync("HasLicense", New Object() {AccessToken, GUID_Application, AppType, MaschineName}, Me.HasLicenseOperationCompleted, userState)
        End Sub

        Private Sub OnHasLicenseOperationCompleted(ByVal arg As Object)
            If (Not (Me.HasLicenseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args carry the raw results array, from which the typed license data is
                ' read.
                RaiseEvent HasLicenseCompleted(Me, New HasLicenseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base CancelAsync. The userState passed must be the same object that was
        ''' given to the ...Async call to be cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Decides locality from host name and port alone, without resolving the address.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing counts as not local, which sends the constructor down its remote branch.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Requires an absolute URI. A relative path or malformed text throws
            ' UriFormatException, which reaches the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port returns the scheme's default when no port is written. So localhost with no
            ' port yields 80 and is not local, while localhost:8080 yields 8080 and is.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

End Namespace
