' Exposes twenty-three operations of a remote SOAP service through one SoapHttpClientProtocol
' subclass. A blocking function packs its parameters, in declared order, into an Object array for
' Invoke and converts the first returned value to its own return type. An Async overload hands the
' same array to InvokeAsync together with a per-operation callback field that is created on first
' use. That callback's handler raises the matching Completed event. The constructor, the shadowed
' Url and UseDefaultCredentials properties and one private flag share state: default credentials
' turned on for a local starting address are turned off when the address moves to a remote host,
' unless a caller set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_Storage
    
    ''' <summary>
    ''' Client for the storage service. Every operation comes in three forms: a blocking function,
    ''' and two Async overloads that return at once and report through the matching Completed event.
    ''' The service address comes from the application settings at construction. It can be changed
    ''' afterwards through Url.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_StorageSoap", [Namespace]:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx")>  _
    Public Class MBCS_Storage
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these delegate fields stays Nothing until its operation is first called
        ''' asynchronously, then keeps one delegate for the object's lifetime.
        ''' </summary>
        Private HasPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFFHMinJahrOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFFHMaxJahrOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFFHLRTMinJahrOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFFHLRTMaxJahrOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCreateDateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataBaseNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCountDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FieldsSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetGUIDsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDataset_HerkunftOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetIDs_QualitaetOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExistStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ExportCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImportCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendDataRowsToStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on by the constructor for a local
        ''' address. Every write through UseDefaultCredentials sets it to True for good.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Stores the starting address first and only then tests it. The local test reads Me.Url,
        ''' so it sees the address just assigned, not whatever the base held before.
        ''' </summary>
        Public Sub New()
            ' Visual Basic requires MyBase.New as the first statement. After it the private flag
            ' still holds its default False, which the Url setter reads during the assignment
            ' below. That assignment could therefore clear credentials only if the base already
            ' held a local address, and the flag's default does not stop it.
            MyBase.New
            ' This assignment goes through the shadowed Url setter below, not straight to the base
            ' property.
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_Storage_MBCS_Storage
            ' For a local address, default credentials are switched on but flagged as not
            ' explicit. A later move to a remote Url then switches them off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This write goes through the shadowed UseDefaultCredentials setter, which also
                ' sets the flag to True. That side effect is why the next line must come after
                ' this one.
                Me.UseDefaultCredentials = true
                ' Resetting the flag right after the setter is what marks the choice as automatic.
                ' Swapping these two lines would leave the flag True, and credentials would then
                ' stay on even after a later move to a remote address.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote starting address the flag is set at once. Later Url changes then
                ' never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides. Code that holds this object as SoapHttpClientProtocol or another
        ''' base type calls the base Url and bypasses the credential handling here.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base, so the getter reports the address that Invoke and
                ' InvokeAsync actually use, whichever path set it.
                Return MyBase.Url
            End Get
            Set
                ' Example: the constructor ran with a local address on port 8080, leaving the flag
                ' False. Assigning a remote address makes all three tests true, so credentials go
                ' off. Assigning a local address afterwards does not turn them back on, because
                ' nothing here ever sets them to True. Because of AndAlso, value is parsed as a
                ' URI only when the first two tests hold; otherwise a malformed value reaches the
                ' base unparsed here.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing through MyBase rather than the shadowed property keeps the flag
                    ' False. The rule therefore stays armed for any later move from a local to a
                    ' remote address.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the old one was tested. Storing it first
                ' would make the first test read the new address, and a local-to-remote move would
                ' then never clear the credentials.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same Shadows caveat applies. Any write, even one that repeats the current value,
        ''' marks the choice as explicit and stops the Url setter from clearing it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Returns the base value. That value can change without passing through this
                ' property, because the Url setter writes MyBase.UseDefaultCredentials directly.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' In the base class, True makes requests use the default credentials of the
                ' current security context, and False stops using them.
                MyBase.UseDefaultCredentials = value
                ' This is the only write after construction that turns the flag on. Once any
                ' caller sets the property, the second test in the Url setter fails from then on,
                ' and the credential mode is left entirely to callers.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised only for calls made through the matching Async overload,
        ''' never for the blocking functions.
        ''' </summary>
        Public Event HasPasswordCompleted As HasPasswordCompletedEventHandler
        
        Public Event CheckPasswordCompleted As CheckPasswordCompletedEventHandler
        
        Public Event GetFFHMinJahrCompleted As GetFFHMinJahrCompletedEventHandler
        
        Public Event GetFFHMaxJahrCompleted As GetFFHMaxJahrCompletedEventHandler
        
        Public Event GetFFHLRTMinJahrCompleted As GetFFHLRTMinJahrCompletedEventHandler
        
        Public Event GetFFHLRTMaxJahrCompleted As GetFFHLRTMaxJahrCompletedEventHandler
        
        Public Event GetCreateDateCompleted As GetCreateDateCompletedEventHandler
        
        Public Event GetUserNameCompleted As GetUserNameCompletedEventHandler
        
        Public Event GetDescriptionCompleted As GetDescriptionCompletedEventHandler
        
        Public Event GetDataBaseNameCompleted As GetDataBaseNameCompletedEventHandler
        
        Public Event GetCountDataCompleted As GetCountDataCompletedEventHandler
        
        Public Event GetDataCompleted As GetDataCompletedEventHandler
        
        Public Event FieldsSQLCompleted As FieldsSQLCompletedEventHandler
        
        Public Event GetDataSetCompleted As GetDataSetCompletedEventHandler
        
        Public Event GetGUIDsCompleted As GetGUIDsCompletedEventHandler
        
        Public Event GetDataset_HerkunftCompleted As GetDataset_HerkunftCompletedEventHandler
        
        Public Event GetIDs_QualitaetCompleted As GetIDs_QualitaetCompletedEventHandler
        
        Public Event ExistStorageCompleted As ExistStorageCompletedEventHandler
        
        Public Event ExportCompleteCompleted As ExportCompleteCompletedEventHandler
        
        Public Event ImportCompleteCompleted As ImportCompleteCompletedEventHandler
        
        Public Event CreateStorageCompleted As CreateStorageCompletedEventHandler
        
        Public Event SendDataRowsToStorageCompleted As SendDataRowsToStorageCompletedEventHandler
        
        Public Event DeleteStorageCompleted As DeleteStorageCompletedEventHandler
        
        ''' <summary>
        ''' The service chooses the operation by this action value. The action and both namespaces
        ''' must match the service binding exactly, or the request is rejected.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/HasPassword", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HasPassword(ByVal ID_Storage As String) As Boolean
            ' The first argument must equal this method's own name, because Invoke looks up the
            ' method by that name to read its SOAP attribute and parameter list. The array must
            ' hold the arguments in the declared parameter order.
            Dim results() As Object = Me.Invoke("HasPassword", New Object() {ID_Storage})
            ' results(0) is the return value. With Option Strict Off, CType converts at run time,
            ' and a Nothing here would become False, indistinguishable from a real False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Such a call cannot be told apart from other Nothing-state
        ''' calls in the Completed event or in CancelAsync.
        ''' </summary>
        Public Overloads Sub HasPasswordAsync(ByVal ID_Storage As String)
            ' Delegates to the longer overload, so the callback setup and the InvokeAsync call
            ' exist in one place per operation.
            Me.HasPasswordAsync(ID_Storage, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback delegate is created on first use and reused by every later call of this
        ''' operation. userState is handed back in the event args and is the key that CancelAsync
        ''' matches.
        ''' </summary>
        Public Overloads Sub HasPasswordAsync(ByVal ID_Storage As String, ByVal userState As Object)
            ' The Nothing test lets the AddressOf delegate be built once per instance rather than
            ' on every call. Every later call of this operation passes the same delegate object.
            If (Me.HasPasswordOperationCompleted Is Nothing) Then
                ' The delegate is bound to Me, so a completion calls back into this same instance
                ' and raises this instance's event, even when several clients exist.
                Me.HasPasswordOperationCompleted = AddressOf Me.OnHasPasswordOperationCompleted
            End If
            ' The name must be the blocking function's name, because the SOAP action and
            ' namespaces are read from that function's attribute. The argument array has the same
            ' single element as in HasPassword. Control returns before the request has been
            ' answered.
            Me.InvokeAsync("HasPassword", New Object() {ID_Storage}, Me.HasPasswordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the SendOrPostCallback. It is therefore posted to the synchronization
        ''' context that was current when the Async call started, such as the UI thread in a Windows
        ''' Forms application.
        ''' </summary>
        Private Sub OnHasPasswordOperationCompleted(ByVal arg As Object)
            ' HasPasswordCompletedEvent is the hidden backing field Visual Basic creates for the
            ' event. When it is Nothing no handler is attached, and the result and any error of
            ' the call are dropped without notice.
            If (Not (Me.HasPasswordCompletedEvent) Is Nothing) Then
                ' The base supplies the completion data as an Object holding an
                ' InvokeCompletedEventArgs, so the cast must name exactly that type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged. A failed
                ' call reaches the caller only through Error here; no exception is thrown on this
                ' path.
                RaiseEvent HasPasswordCompleted(Me, New HasPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Wrapped style takes the child element names from the parameter names. Renaming
        ''' ID_Storage or sPassword therefore renames the elements in the request, and the service
        ''' then no longer matches them.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/CheckPassword", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckPassword(ByVal ID_Storage As String, ByVal sPassword As String) As Boolean
            ' Two strings are sent, ID_Storage first and sPassword second, matching the declared
            ' parameter order.
            Dim results() As Object = Me.Invoke("CheckPassword", New Object() {ID_Storage, sPassword})
            ' The response wrapper carries one return value and there are no ByRef parameters, so
            ' results holds exactly one element.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Short form; the Completed event for this call arrives with UserState Nothing.
        ''' </summary>
        Public Overloads Sub CheckPasswordAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.CheckPasswordAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' CheckPasswordOperationCompleted is shared by all asynchronous calls of this operation on
        ''' this instance. Several can be pending at once only if each has its own userState.
        ''' </summary>
        Public Overloads Sub CheckPasswordAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.CheckPasswordOperationCompleted Is Nothing) Then
                Me.CheckPasswordOperationCompleted = AddressOf Me.OnCheckPasswordOperationCompleted
            End If
            ' The array must list the values in the same order as in CheckPassword, because both
            ' reach the same operation description.
            Me.InvokeAsync("CheckPassword", New Object() {ID_Storage, sPassword}, Me.CheckPasswordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The event field is tested when the reply arrives, not when the call starts. A handler
        ''' attached after the Async call but before completion still receives the result.
        ''' </summary>
        Private Sub OnCheckPasswordOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckPasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A SOAP fault or transport failure appears in invokeArgs.Error, and the event
                ' arguments are built from the raw results array together with that error.
                RaiseEvent CheckPasswordCompleted(Me, New CheckPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same two-string request as CheckPassword but with an Integer result. The action string,
        ''' the Invoke name and the InvokeAsync name must all say GetFFHMinJahr, or the call lands
        ''' on a different operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetFFHMinJahr", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFFHMinJahr(ByVal ID_Storage As String, ByVal sPassword As String) As Integer
            Dim results() As Object = Me.Invoke("GetFFHMinJahr", New Object() {ID_Storage, sPassword})
            ' The serializer already produces an Integer for this element, so CType only unboxes
            ' it. A missing value would come back as 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Short form passing Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetFFHMinJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetFFHMinJahrAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own delegate field, so a pending GetFFHMinJahr call does not share a callback
        ''' with any other operation.
        ''' </summary>
        Public Overloads Sub GetFFHMinJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetFFHMinJahrOperationCompleted Is Nothing) Then
                Me.GetFFHMinJahrOperationCompleted = AddressOf Me.OnGetFFHMinJahrOperationCompleted
            End If
            ' Sends ID_Storage and sPassword in that order, exactly as the blocking GetFFHMinJahr
            ' does.
            Me.InvokeAsync("GetFFHMinJahr", New Object() {ID_Storage, sPassword}, Me.GetFFHMinJahrOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Reached through the posted callback when GetFFHMinJahr completes, succeeds, fails or is
        ''' cancelled.
        ''' </summary>
        Private Sub OnGetFFHMinJahrOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFFHMinJahrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments carry the results array unchanged; the Integer value is not
                ' converted at this point.
                RaiseEvent GetFFHMinJahrCompleted(Me, New GetFFHMinJahrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same arguments and Integer result as GetFFHMinJahr; only the action and operation names
        ''' differ. A change to one of these names must be made in the attribute and in both Invoke
        ''' calls together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetFFHMaxJahr", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFFHMaxJahr(ByVal ID_Storage As String, ByVal sPassword As String) As Integer
            Dim results() As Object = Me.Invoke("GetFFHMaxJahr", New Object() {ID_Storage, sPassword})
            ' Converts with the same rule as GetFFHMinJahr, so a zero result cannot be told apart
            ' from an absent value.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetFFHMaxJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetFFHMaxJahrAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates GetFFHMaxJahrOperationCompleted on the first asynchronous call only.
        ''' </summary>
        Public Overloads Sub GetFFHMaxJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetFFHMaxJahrOperationCompleted Is Nothing) Then
                Me.GetFFHMaxJahrOperationCompleted = AddressOf Me.OnGetFFHMaxJahrOperationCompleted
            End If
            ' The argument order here must stay identical to the blocking GetFFHMaxJahr.
            Me.InvokeAsync("GetFFHMaxJahr", New Object() {ID_Storage, sPassword}, Me.GetFFHMaxJahrOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the completion silently when GetFFHMaxJahrCompleted has no handler.
        ''' </summary>
        Private Sub OnGetFFHMaxJahrOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFFHMaxJahrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are passed through as received from the base.
                RaiseEvent GetFFHMaxJahrCompleted(Me, New GetFFHMaxJahrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two strings in, one Integer out, in the same shape as the GetFFHMinJahr pair.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetFFHLRTMinJahr", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFFHLRTMinJahr(ByVal ID_Storage As String, ByVal sPassword As String) As Integer
            ' The operation name given to Invoke must match this function's name exactly,
            ' including the letters LRT.
            Dim results() As Object = Me.Invoke("GetFFHLRTMinJahr", New Object() {ID_Storage, sPassword})
            ' Unboxes the Integer reply; a missing value would yield 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetFFHLRTMinJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetFFHLRTMinJahrAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback on first use and reuses it for all later calls on this instance.
        ''' </summary>
        Public Overloads Sub GetFFHLRTMinJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetFFHLRTMinJahrOperationCompleted Is Nothing) Then
                Me.GetFFHLRTMinJahrOperationCompleted = AddressOf Me.OnGetFFHLRTMinJahrOperationCompleted
            End If
            ' ID_Storage first, sPassword second, as in the blocking form.
            Me.InvokeAsync("GetFFHLRTMinJahr", New Object() {ID_Storage, sPassword}, Me.GetFFHLRTMinJahrOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the synchronization context captured when GetFFHLRTMinJahrAsync was called.
        ''' </summary>
        Private Sub OnGetFFHLRTMinJahrOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFFHLRTMinJahrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the four completion values into a new GetFFHLRTMinJahrCompletedEventArgs.
                RaiseEvent GetFFHLRTMinJahrCompleted(Me, New GetFFHLRTMinJahrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape and Integer result as GetFFHLRTMinJahr under a different action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetFFHLRTMaxJahr", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFFHLRTMaxJahr(ByVal ID_Storage As String, ByVal sPassword As String) As Integer
            ' Sends the same two values in the same order as the other two-string operations.
            Dim results() As Object = Me.Invoke("GetFFHLRTMaxJahr", New Object() {ID_Storage, sPassword})
            ' As with the other Integer operations, 0 stands for both a real zero and an absent
            ' value.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetFFHLRTMaxJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetFFHLRTMaxJahrAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates GetFFHLRTMaxJahrOperationCompleted once and keeps it for the object's lifetime.
        ''' </summary>
        Public Overloads Sub GetFFHLRTMaxJahrAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetFFHLRTMaxJahrOperationCompleted Is Nothing) Then
                Me.GetFFHLRTMaxJahrOperationCompleted = AddressOf Me.OnGetFFHLRTMaxJahrOperationCompleted
            End If
            ' The name string must match the blocking function so that InvokeAsync finds its SOAP
            ' attribute.
            Me.InvokeAsync("GetFFHLRTMaxJahr", New Object() {ID_Storage, sPassword}, Me.GetFFHLRTMaxJahrOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds event arguments only when a handler is attached.
        ''' </summary>
        Private Sub OnGetFFHLRTMaxJahrOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFFHLRTMaxJahrCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array is handed on without unpacking.
                RaiseEvent GetFFHLRTMaxJahrCompleted(Me, New GetFFHLRTMaxJahrCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Date result, read from the response as an XML date-time value by the serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetCreateDate", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCreateDate(ByVal ID_Storage As String, ByVal sPassword As String) As Date
            ' Sends ID_Storage and sPassword in declared order.
            Dim results() As Object = Me.Invoke("GetCreateDate", New Object() {ID_Storage, sPassword})
            ' With Option Strict Off, CType turns a Nothing into Date.MinValue rather than raising
            ' an error, so a missing date looks like the smallest Date.
            Return CType(results(0),Date)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCreateDateAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetCreateDateAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses the GetCreateDateOperationCompleted field, created here on the first call.
        ''' </summary>
        Public Overloads Sub GetCreateDateAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetCreateDateOperationCompleted Is Nothing) Then
                Me.GetCreateDateOperationCompleted = AddressOf Me.OnGetCreateDateOperationCompleted
            End If
            ' Argument order matches GetCreateDate.
            Me.InvokeAsync("GetCreateDate", New Object() {ID_Storage, sPassword}, Me.GetCreateDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called back once per GetCreateDateAsync call.
        ''' </summary>
        Private Sub OnGetCreateDateOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCreateDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Date is not converted here; conversion of the raw value happens outside this
                ' handler.
                RaiseEvent GetCreateDateCompleted(Me, New GetCreateDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' String result. Nothing in this method checks the password; the service alone decides the
        ''' reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetUserName", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserName(ByVal ID_Storage As String, ByVal sPassword As String) As String
            ' Two values, ID_Storage then sPassword.
            Dim results() As Object = Me.Invoke("GetUserName", New Object() {ID_Storage, sPassword})
            ' CType leaves a Nothing as Nothing, so callers must test for Nothing before using
            ' string members.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetUserNameAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetUserNameAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares no state with the blocking GetUserName apart from Url and the credential
        ''' settings.
        ''' </summary>
        Public Overloads Sub GetUserNameAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetUserNameOperationCompleted Is Nothing) Then
                Me.GetUserNameOperationCompleted = AddressOf Me.OnGetUserNameOperationCompleted
            End If
            ' The name string matches the blocking function.
            Me.InvokeAsync("GetUserName", New Object() {ID_Storage, sPassword}, Me.GetUserNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the posted callback for GetUserNameAsync.
        ''' </summary>
        Private Sub OnGetUserNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetUserNameCompleted with the raw completion values.
                RaiseEvent GetUserNameCompleted(Me, New GetUserNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as GetUserName: two strings in, a String out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetDescription", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDescription(ByVal ID_Storage As String, ByVal sPassword As String) As String
            ' Argument order is ID_Storage, sPassword.
            Dim results() As Object = Me.Invoke("GetDescription", New Object() {ID_Storage, sPassword})
            ' A Nothing reply stays Nothing after this cast.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDescriptionAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetDescriptionAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback for this operation only on first use.
        ''' </summary>
        Public Overloads Sub GetDescriptionAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetDescriptionOperationCompleted Is Nothing) Then
                Me.GetDescriptionOperationCompleted = AddressOf Me.OnGetDescriptionOperationCompleted
            End If
            ' Same two values in the same order as GetDescription.
            Me.InvokeAsync("GetDescription", New Object() {ID_Storage, sPassword}, Me.GetDescriptionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises nothing when no handler is attached.
        ''' </summary>
        Private Sub OnGetDescriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error carries any fault; Cancelled is set for calls stopped through CancelAsync.
                RaiseEvent GetDescriptionCompleted(Me, New GetDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Another two-string operation with a String result.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetDataBaseName", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataBaseName(ByVal ID_Storage As String, ByVal sPassword As String) As String
            ' ID_Storage and sPassword are sent in declared order.
            Dim results() As Object = Me.Invoke("GetDataBaseName", New Object() {ID_Storage, sPassword})
            ' Nothing stays Nothing here, unlike the Integer and Boolean operations, which turn it
            ' into 0 or False.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataBaseNameAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetDataBaseNameAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is built once and then reused.
        ''' </summary>
        Public Overloads Sub GetDataBaseNameAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetDataBaseNameOperationCompleted Is Nothing) Then
                Me.GetDataBaseNameOperationCompleted = AddressOf Me.OnGetDataBaseNameOperationCompleted
            End If
            ' The operation name must stay in step with the function name and the attribute.
            Me.InvokeAsync("GetDataBaseName", New Object() {ID_Storage, sPassword}, Me.GetDataBaseNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called back after GetDataBaseNameAsync completes.
        ''' </summary>
        Private Sub OnGetDataBaseNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataBaseNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion values to GetDataBaseNameCompletedEventArgs unchanged.
                RaiseEvent GetDataBaseNameCompleted(Me, New GetDataBaseNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four strings in and one Integer out. TableName and FilterText become elements of the
        ''' same names in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetCountData", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCountData(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String) As Integer
            ' FilterText is placed into the request unchanged; nothing here inspects it.
            Dim results() As Object = Me.Invoke("GetCountData", New Object() {ID_Storage, sPassword, TableName, FilterText})
            ' A Nothing result would read as 0, which is also a valid row count.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetCountDataAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String)
            Me.GetCountDataAsync(ID_Storage, sPassword, TableName, FilterText, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same callback pattern; the five parameters end with userState, which is not sent to the
        ''' service.
        ''' </summary>
        Public Overloads Sub GetCountDataAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal userState As Object)
            If (Me.GetCountDataOperationCompleted Is Nothing) Then
                Me.GetCountDataOperationCompleted = AddressOf Me.OnGetCountDataOperationCompleted
            End If
            ' userState stays on the client side and only the four operation values go into the
            ' array.
            Me.InvokeAsync("GetCountData", New Object() {ID_Storage, sPassword, TableName, FilterText}, Me.GetCountDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the posted callback for GetCountDataAsync.
        ''' </summary>
        Private Sub OnGetCountDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCountDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The count stays boxed inside the results array at this point.
                RaiseEvent GetCountDataCompleted(Me, New GetCountDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Seven values in and a DataSet out. MaxRows is the only value that is not a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetData", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetData(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal MaxRows As Integer, ByVal LastItemGUID As String) As Data.DataSet
            ' The seven values must stay in this order. LastItemGUID is last and GUIDFieldName
            ' comes before MaxRows.
            Dim results() As Object = Me.Invoke("GetData", New Object() {ID_Storage, sPassword, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID})
            ' The DataSet is rebuilt on the client from the schema and rows in the reply. CType is
            ' a plain reference cast, so a Nothing reply stays Nothing and must be tested before
            ' Tables is read.
            Return CType(results(0),Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards all seven values with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal MaxRows As Integer, ByVal LastItemGUID As String)
            ' The order of the forwarded values must match the eight-parameter overload exactly;
            ' under Option Strict Off a misplaced Integer would still compile.
            Me.GetDataAsync(ID_Storage, sPassword, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Integer MaxRows is boxed into the Object array. An ordering mistake here would not
        ''' be caught at compile time under Option Strict Off.
        ''' </summary>
        Public Overloads Sub GetDataAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal MaxRows As Integer, ByVal LastItemGUID As String, ByVal userState As Object)
            ' Creates GetDataOperationCompleted only on the first asynchronous GetData call.
            If (Me.GetDataOperationCompleted Is Nothing) Then
                Me.GetDataOperationCompleted = AddressOf Me.OnGetDataOperationCompleted
            End If
            ' Same seven-element array and order as the blocking GetData.
            Me.InvokeAsync("GetData", New Object() {ID_Storage, sPassword, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID}, Me.GetDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion of GetDataAsync on the captured context.
        ''' </summary>
        Private Sub OnGetDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet stays in the raw results array when the event arguments are built.
                RaiseEvent GetDataCompleted(Me, New GetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four strings in and a String out; ExcludeFieldNames is sent as one string value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/FieldsSQL", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FieldsSQL(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal ExcludeFieldNames As String) As String
            ' Argument order: ID_Storage, sPassword, TableName, ExcludeFieldNames.
            Dim results() As Object = Me.Invoke("FieldsSQL", New Object() {ID_Storage, sPassword, TableName, ExcludeFieldNames})
            ' A Nothing reply stays Nothing after the cast.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub FieldsSQLAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal ExcludeFieldNames As String)
            Me.FieldsSQLAsync(ID_Storage, sPassword, TableName, ExcludeFieldNames, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback on the first call and reuses it later.
        ''' </summary>
        Public Overloads Sub FieldsSQLAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal ExcludeFieldNames As String, ByVal userState As Object)
            If (Me.FieldsSQLOperationCompleted Is Nothing) Then
                Me.FieldsSQLOperationCompleted = AddressOf Me.OnFieldsSQLOperationCompleted
            End If
            ' The array order must match the blocking FieldsSQL.
            Me.InvokeAsync("FieldsSQL", New Object() {ID_Storage, sPassword, TableName, ExcludeFieldNames}, Me.FieldsSQLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Skips event construction when FieldsSQLCompleted has no handler.
        ''' </summary>
        Private Sub OnFieldsSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.FieldsSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises FieldsSQLCompleted with the raw completion values.
                RaiseEvent FieldsSQLCompleted(Me, New FieldsSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Three strings in and a DataSet out. The sSQL text is sent unchanged inside the request
        ''' body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetDataSet", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSet(ByVal ID_Storage As String, ByVal sPassword As String, ByVal sSQL As String) As Data.DataSet
            ' Argument order: ID_Storage, sPassword, sSQL.
            Dim results() As Object = Me.Invoke("GetDataSet", New Object() {ID_Storage, sPassword, sSQL})
            ' Reference cast; a Nothing reply gives a Nothing DataSet.
            Return CType(results(0),Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataSetAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal sSQL As String)
            Me.GetDataSetAsync(ID_Storage, sPassword, sSQL, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate field for this operation is filled on the first call.
        ''' </summary>
        Public Overloads Sub GetDataSetAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal sSQL As String, ByVal userState As Object)
            If (Me.GetDataSetOperationCompleted Is Nothing) Then
                Me.GetDataSetOperationCompleted = AddressOf Me.OnGetDataSetOperationCompleted
            End If
            ' Same three values in the same order as GetDataSet.
            Me.InvokeAsync("GetDataSet", New Object() {ID_Storage, sPassword, sSQL}, Me.GetDataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called back once per GetDataSetAsync call.
        ''' </summary>
        Private Sub OnGetDataSetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet travels inside the results array unchanged.
                RaiseEvent GetDataSetCompleted(Me, New GetDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five strings in and a DataSet out. The parameter list is GetData's without MaxRows and
        ''' LastItemGUID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetGUIDs", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetGUIDs(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String) As Data.DataSet
            ' ID_Storage, sPassword, TableName, FilterText, GUIDFieldName, in that order.
            Dim results() As Object = Me.Invoke("GetGUIDs", New Object() {ID_Storage, sPassword, TableName, FilterText, GUIDFieldName})
            ' Reference cast to DataSet; Nothing stays Nothing.
            Return CType(results(0),Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetGUIDsAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String)
            Me.GetGUIDsAsync(ID_Storage, sPassword, TableName, FilterText, GUIDFieldName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates GetGUIDsOperationCompleted once.
        ''' </summary>
        Public Overloads Sub GetGUIDsAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal userState As Object)
            If (Me.GetGUIDsOperationCompleted Is Nothing) Then
                Me.GetGUIDsOperationCompleted = AddressOf Me.OnGetGUIDsOperationCompleted
            End If
            ' The array matches the blocking GetGUIDs value for value.
            Me.InvokeAsync("GetGUIDs", New Object() {ID_Storage, sPassword, TableName, FilterText, GUIDFieldName}, Me.GetGUIDsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the posted callback for GetGUIDsAsync.
        ''' </summary>
        Private Sub OnGetGUIDsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetGUIDsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetGUIDsCompleted with the raw completion values.
                RaiseEvent GetGUIDsCompleted(Me, New GetGUIDsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two strings in and a DataSet out. The underscore is part of the operation name and must
        ''' appear in the action, Invoke and InvokeAsync alike.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetDataset_Herkunft", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataset_Herkunft(ByVal ID_Storage As String, ByVal sPassword As String) As Data.DataSet
            ' Sends ID_Storage and sPassword.
            Dim results() As Object = Me.Invoke("GetDataset_Herkunft", New Object() {ID_Storage, sPassword})
            ' A Nothing reply stays a Nothing DataSet.
            Return CType(results(0),Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetDataset_HerkunftAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetDataset_HerkunftAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback only on the first call.
        ''' </summary>
        Public Overloads Sub GetDataset_HerkunftAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetDataset_HerkunftOperationCompleted Is Nothing) Then
                Me.GetDataset_HerkunftOperationCompleted = AddressOf Me.OnGetDataset_HerkunftOperationCompleted
            End If
            ' The name string keeps the underscore and the exact casing of the function name.
            Me.InvokeAsync("GetDataset_Herkunft", New Object() {ID_Storage, sPassword}, Me.GetDataset_HerkunftOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when GetDataset_HerkunftAsync completes.
        ''' </summary>
        Private Sub OnGetDataset_HerkunftOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDataset_HerkunftCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the four completion values on unchanged.
                RaiseEvent GetDataset_HerkunftCompleted(Me, New GetDataset_HerkunftCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two strings in and a String out, with the underscore kept in every name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/GetIDs_Qualitaet", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIDs_Qualitaet(ByVal ID_Storage As String, ByVal sPassword As String) As String
            ' Argument order: ID_Storage, sPassword.
            Dim results() As Object = Me.Invoke("GetIDs_Qualitaet", New Object() {ID_Storage, sPassword})
            ' A Nothing reply stays Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub GetIDs_QualitaetAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.GetIDs_QualitaetAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates GetIDs_QualitaetOperationCompleted once.
        ''' </summary>
        Public Overloads Sub GetIDs_QualitaetAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.GetIDs_QualitaetOperationCompleted Is Nothing) Then
                Me.GetIDs_QualitaetOperationCompleted = AddressOf Me.OnGetIDs_QualitaetOperationCompleted
            End If
            ' Same two values as the blocking form.
            Me.InvokeAsync("GetIDs_Qualitaet", New Object() {ID_Storage, sPassword}, Me.GetIDs_QualitaetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called back after GetIDs_QualitaetAsync completes.
        ''' </summary>
        Private Sub OnGetIDs_QualitaetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIDs_QualitaetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the raw completion values.
                RaiseEvent GetIDs_QualitaetCompleted(Me, New GetIDs_QualitaetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only ID_Storage, like HasPassword and ImportComplete, and returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/ExistStorage", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExistStorage(ByVal ID_Storage As String) As Boolean
            ' The single-element array must keep ID_Storage as its only value.
            Dim results() As Object = Me.Invoke("ExistStorage", New Object() {ID_Storage})
            ' As in HasPassword, a Nothing reply reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ExistStorageAsync(ByVal ID_Storage As String)
            Me.ExistStorageAsync(ID_Storage, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates ExistStorageOperationCompleted on the first call.
        ''' </summary>
        Public Overloads Sub ExistStorageAsync(ByVal ID_Storage As String, ByVal userState As Object)
            If (Me.ExistStorageOperationCompleted Is Nothing) Then
                Me.ExistStorageOperationCompleted = AddressOf Me.OnExistStorageOperationCompleted
            End If
            ' One value, as in the blocking ExistStorage.
            Me.InvokeAsync("ExistStorage", New Object() {ID_Storage}, Me.ExistStorageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the posted callback for ExistStorageAsync.
        ''' </summary>
        Private Sub OnExistStorageOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExistStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Boolean stays boxed in the results array.
                RaiseEvent ExistStorageCompleted(Me, New ExistStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two strings in and a Boolean out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/ExportComplete", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExportComplete(ByVal ID_Storage As String, ByVal sPassword As String) As Boolean
            ' Sends ID_Storage then sPassword.
            Dim results() As Object = Me.Invoke("ExportComplete", New Object() {ID_Storage, sPassword})
            ' A Nothing reply converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ExportCompleteAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.ExportCompleteAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback once per instance.
        ''' </summary>
        Public Overloads Sub ExportCompleteAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            If (Me.ExportCompleteOperationCompleted Is Nothing) Then
                Me.ExportCompleteOperationCompleted = AddressOf Me.OnExportCompleteOperationCompleted
            End If
            ' Same two values in the same order as ExportComplete.
            Me.InvokeAsync("ExportComplete", New Object() {ID_Storage, sPassword}, Me.ExportCompleteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when ExportCompleteAsync completes.
        ''' </summary>
        Private Sub OnExportCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExportCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion values on unchanged.
                RaiseEvent ExportCompleteCompleted(Me, New ExportCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only ID_Storage and returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/ImportComplete", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImportComplete(ByVal ID_Storage As String) As Boolean
            ' One-element array holding ID_Storage.
            Dim results() As Object = Me.Invoke("ImportComplete", New Object() {ID_Storage})
            ' A Nothing reply converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub ImportCompleteAsync(ByVal ID_Storage As String)
            Me.ImportCompleteAsync(ID_Storage, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates ImportCompleteOperationCompleted on first use.
        ''' </summary>
        Public Overloads Sub ImportCompleteAsync(ByVal ID_Storage As String, ByVal userState As Object)
            If (Me.ImportCompleteOperationCompleted Is Nothing) Then
                Me.ImportCompleteOperationCompleted = AddressOf Me.OnImportCompleteOperationCompleted
            End If
            ' Sends the same single value as the blocking form.
            Me.InvokeAsync("ImportComplete", New Object() {ID_Storage}, Me.ImportCompleteOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called back after ImportCompleteAsync completes.
        ''' </summary>
        Private Sub OnImportCompleteOperationCompleted(ByVal arg As Object)
            If (Not (Me.ImportCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ImportCompleteCompleted with the raw values.
                RaiseEvent ImportCompleteCompleted(Me, New ImportCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Six values in and a String out. TableVersion is an Integer and comes first, unlike the
        ''' other operations, which lead with a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/CreateStorage", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateStorage(ByVal TableVersion As Integer, ByVal DataBaseName As String, ByVal Description As String, ByVal UserName As String, ByVal eMail As String, ByVal Password As String) As String
            ' The order TableVersion, DataBaseName, Description, UserName, eMail, Password must
            ' match the parameter list. Moving the Integer would still compile under Option Strict
            ' Off.
            Dim results() As Object = Me.Invoke("CreateStorage", New Object() {TableVersion, DataBaseName, Description, UserName, eMail, Password})
            ' A Nothing reply stays Nothing after the cast.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, as all short Async overloads do.
        ''' </summary>
        Public Overloads Sub CreateStorageAsync(ByVal TableVersion As Integer, ByVal DataBaseName As String, ByVal Description As String, ByVal UserName As String, ByVal eMail As String, ByVal Password As String)
            Me.CreateStorageAsync(TableVersion, DataBaseName, Description, UserName, eMail, Password, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates CreateStorageOperationCompleted on the first asynchronous call.
        ''' </summary>
        Public Overloads Sub CreateStorageAsync(ByVal TableVersion As Integer, ByVal DataBaseName As String, ByVal Description As String, ByVal UserName As String, ByVal eMail As String, ByVal Password As String, ByVal userState As Object)
            If (Me.CreateStorageOperationCompleted Is Nothing) Then
                Me.CreateStorageOperationCompleted = AddressOf Me.OnCreateStorageOperationCompleted
            End If
            ' Same six values in the same order as CreateStorage.
            Me.InvokeAsync("CreateStorage", New Object() {TableVersion, DataBaseName, Description, UserName, eMail, Password}, Me.CreateStorageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs through the posted callback for CreateStorageAsync.
        ''' </summary>
        Private Sub OnCreateStorageOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String result stays inside the results array.
                RaiseEvent CreateStorageCompleted(Me, New CreateStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The DataSet comes first and ID_Storage last, the reverse of the other operations, which
        ''' put ID_Storage first. The whole DataSet is serialized into the request body, so request
        ''' size grows with its rows.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/SendDataRowsToStorage", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendDataRowsToStorage(ByVal oDataset As Data.DataSet, ByVal TableName As String, ByVal ID_Storage As String) As Boolean
            ' Array order: oDataset, TableName, ID_Storage.
            Dim results() As Object = Me.Invoke("SendDataRowsToStorage", New Object() {oDataset, TableName, ID_Storage})
            ' A Nothing reply converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SendDataRowsToStorageAsync(ByVal oDataset As Data.DataSet, ByVal TableName As String, ByVal ID_Storage As String)
            Me.SendDataRowsToStorageAsync(oDataset, TableName, ID_Storage, Nothing)
        End Sub
        
        ''' <summary>
        ''' Creates the callback on first use.
        ''' </summary>
        Public Overloads Sub SendDataRowsToStorageAsync(ByVal oDataset As Data.DataSet, ByVal TableName As String, ByVal ID_Storage As String, ByVal userState As Object)
            If (Me.SendDataRowsToStorageOperationCompleted Is Nothing) Then
                Me.SendDataRowsToStorageOperationCompleted = AddressOf Me.OnSendDataRowsToStorageOperationCompleted
            End If
            ' The DataSet is serialized when the request is sent, so changing it while the call is
            ' pending can affect what is sent.
            Me.InvokeAsync("SendDataRowsToStorage", New Object() {oDataset, TableName, ID_Storage}, Me.SendDataRowsToStorageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when SendDataRowsToStorageAsync completes.
        ''' </summary>
        Private Sub OnSendDataRowsToStorageOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendDataRowsToStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the four completion values on unchanged.
                RaiseEvent SendDataRowsToStorageCompleted(Me, New SendDataRowsToStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two strings in and an Integer out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx/DeleteStorage", RequestNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", ResponseNamespace:="https://storage.example/MBCS_Storage/v2/MBCS_Storage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteStorage(ByVal ID_Storage As String, ByVal sPassword As String) As Integer
            ' Sends ID_Storage then sPassword.
            Dim results() As Object = Me.Invoke("DeleteStorage", New Object() {ID_Storage, sPassword})
            ' A Nothing reply would read as 0.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState.
        ''' </summary>
        Public Overloads Sub DeleteStorageAsync(ByVal ID_Storage As String, ByVal sPassword As String)
            Me.DeleteStorageAsync(ID_Storage, sPassword, Nothing)
        End Sub
        
        ''' <summary>
        ''' DeleteStorage is sent as soon as this returns. The Integer result arrives only through
        ''' DeleteStorageCompleted.
        ''' </summary>
        Public Overloads Sub DeleteStorageAsync(ByVal ID_Storage As String, ByVal sPassword As String, ByVal userState As Object)
            ' Creates DeleteStorageOperationCompleted only on the first asynchronous call.
            If (Me.DeleteStorageOperationCompleted Is Nothing) Then
                Me.DeleteStorageOperationCompleted = AddressOf Me.OnDeleteStorageOperationCompleted
            End If
            ' Same two values in the same order as DeleteStorage.
            Me.InvokeAsync("DeleteStorage", New Object() {ID_Storage, sPassword}, Me.DeleteStorageOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called back after DeleteStorageAsync completes.
        ''' </summary>
        Private Sub OnDeleteStorageOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer stays boxed in the results array.
                RaiseEvent DeleteStorageCompleted(Me, New DeleteStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class. Pass the same userState object that was given to the Async
        ''' call to be cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' This method only forwards, so code that reaches the base CancelAsync through a
            ' base-typed reference gets the same effect.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides locality from host name and port only, never from the path or scheme.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing address counts as not local.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Returning False here makes the constructor take its remote branch and keeps the
                ' Url setter from clearing credentials.
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed address. A bad
            ' setting therefore fails in the constructor or the Url setter, before any request is
            ' sent.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both conditions are needed. A high port on another host, or localhost on port 80 or
            ' 443, is treated as remote.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Example: a localhost address on port 8080 gives True. A localhost address with
                ' no port uses the scheme's default 80 or 443 and gives False. A loopback IP
                ' address with port 8080 also gives False, since its host is not the name
                ' localhost.
                Return true
            End If
            ' Every other address, including any non-localhost host, counts as remote.
            Return false
        End Function
    End Class
    
End Namespace
