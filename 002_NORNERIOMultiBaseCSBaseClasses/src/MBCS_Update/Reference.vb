' A SOAP client for a remote update service, offering five operations that each come as a blocking
' call and as an Async pair that later raises a matching Completed event. A blocking call goes
' through the base Invoke, which sends the argument array and returns an object array whose
' element 0 is cast to the declared return type. An Async call hands InvokeAsync a per-operation
' callback, created on first use and cached in a field; that callback wraps the outcome in a typed
' event-args class whose Result property throws on error or cancellation before casting. Url and
' UseDefaultCredentials share a flag, so default credentials switched on automatically for a
' localhost endpoint are switched off again when the endpoint moves elsewhere, unless a caller set
' them explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_Update
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_UpdateSoap", [Namespace]:="https://service.example/MBCS_Update.asmx")>  _
    Public Class MBCS_Update
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these five callback fields stays Nothing until the first Async call of its
        ''' operation, then is reused by every later call of that operation.
        ''' </summary>
        Private GetVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileNameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadUrlOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUpdateFileSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetChangeLogItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once credentials were chosen by a caller or the endpoint started out non-local;
        ''' False only while default credentials were switched on automatically for a localhost
        ''' endpoint, which is the one case the Url setter may undo.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application's settings and is assigned through the
            ' shadowing Url property below, so its credential check already applies here.
            Me.Url = Global.NORNERIO.MultiBaseCS.BaseClasses.My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_Update_MBCS_Update
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting endpoint counts as an explicit choice, so later Url changes
                ' never touch credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Because this is Shadows and not Overrides, the credential reset runs only when Url is
        ''' set through a reference typed as MBCS_Update; setting it through a base-typed reference
        ''' bypasses it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the current URL is localhost:8080, the flag is False, and the new value
                ' is a remote host, so all three tests pass and default credentials are cleared.
                ' Writing to MyBase leaves the flag False, and the old URL is tested before the
                ' new one is stored.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, including False, marks the choice as explicit, so later Url
                ' changes keep whatever was set here.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' These events are raised only from the completion callbacks below, on the thread
        ''' InvokeAsync delivers to, and only while a handler is attached.
        ''' </summary>
        Public Event GetVersionCompleted As GetVersionCompletedEventHandler
        
        Public Event GetFileNameCompleted As GetFileNameCompletedEventHandler
        
        Public Event GetDownloadUrlCompleted As GetDownloadUrlCompletedEventHandler
        
        Public Event GetUpdateFileSizeCompleted As GetUpdateFileSizeCompletedEventHandler
        
        Public Event GetChangeLogItemsCompleted As GetChangeLogItemsCompletedEventHandler
        
        ''' <summary>
        ''' Sends a document/literal wrapped request with the three arguments as child elements; a
        ''' failure of the request or a SOAP fault surfaces as an exception from Invoke, not as a
        ''' return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Update.asmx/GetVersion", RequestNamespace:="https://service.example/MBCS_Update.asmx", ResponseNamespace:="https://service.example/MBCS_Update.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersion(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean) As String
            ' The array order must match this method's parameter list, because Invoke serializes
            ' the values by position against this method's metadata.
            Dim results() As Object = Me.Invoke("GetVersion", New Object() {AppType, AppEdition, IsNightlyBuild})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetVersionAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean)
            ' Forwards with Nothing as user state, so the call cannot be singled out later with
            ' CancelAsync.
            Me.GetVersionAsync(AppType, AppEdition, IsNightlyBuild, Nothing)
        End Sub
        
        Public Overloads Sub GetVersionAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean, ByVal userState As Object)
            ' The delegate is built once and kept, so repeated calls don't allocate a new one each
            ' time.
            If (Me.GetVersionOperationCompleted Is Nothing) Then
                Me.GetVersionOperationCompleted = AddressOf Me.OnGetVersionOperationCompleted
            End If
            ' Returns at once; when the call ends, the cached callback receives an
            ' InvokeCompletedEventArgs as Object.
            Me.InvokeAsync("GetVersion", New Object() {AppType, AppEdition, IsNightlyBuild}, Me.GetVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVersionOperationCompleted(ByVal arg As Object)
            ' GetVersionCompletedEvent is the backing delegate VB creates for the event; when it
            ' is Nothing the results are dropped without building event args.
            If (Not (Me.GetVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are passed even when Error is set; the event args defer throwing until a
                ' handler reads Result.
                RaiseEvent GetVersionCompleted(Me, New GetVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape and async pattern as GetVersion, with the string result taken from
        ''' element 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Update.asmx/GetFileName", RequestNamespace:="https://service.example/MBCS_Update.asmx", ResponseNamespace:="https://service.example/MBCS_Update.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileName(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean) As String
            Dim results() As Object = Me.Invoke("GetFileName", New Object() {AppType, AppEdition, IsNightlyBuild})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetFileNameAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean)
            Me.GetFileNameAsync(AppType, AppEdition, IsNightlyBuild, Nothing)
        End Sub
        
        Public Overloads Sub GetFileNameAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean, ByVal userState As Object)
            If (Me.GetFileNameOperationCompleted Is Nothing) Then
                Me.GetFileNameOperationCompleted = AddressOf Me.OnGetFileNameOperationCompleted
            End If
            Me.InvokeAsync("GetFileName", New Object() {AppType, AppEdition, IsNightlyBuild}, Me.GetFileNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileNameCompleted(Me, New GetFileNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape and async pattern as GetVersion; the returned string is passed
        ''' through without any URL checks.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Update.asmx/GetDownloadUrl", RequestNamespace:="https://service.example/MBCS_Update.asmx", ResponseNamespace:="https://service.example/MBCS_Update.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadUrl(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean) As String
            Dim results() As Object = Me.Invoke("GetDownloadUrl", New Object() {AppType, AppEdition, IsNightlyBuild})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDownloadUrlAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean)
            Me.GetDownloadUrlAsync(AppType, AppEdition, IsNightlyBuild, Nothing)
        End Sub
        
        Public Overloads Sub GetDownloadUrlAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean, ByVal userState As Object)
            If (Me.GetDownloadUrlOperationCompleted Is Nothing) Then
                Me.GetDownloadUrlOperationCompleted = AddressOf Me.OnGetDownloadUrlOperationCompleted
            End If
            Me.InvokeAsync("GetDownloadUrl", New Object() {AppType, AppEdition, IsNightlyBuild}, Me.GetDownloadUrlOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDownloadUrlOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadUrlCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDownloadUrlCompleted(Me, New GetDownloadUrlCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as GetVersion, but element 0 arrives boxed and is unboxed to Long.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Update.asmx/GetUpdateFileSize", RequestNamespace:="https://service.example/MBCS_Update.asmx", ResponseNamespace:="https://service.example/MBCS_Update.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateFileSize(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean) As Long
            Dim results() As Object = Me.Invoke("GetUpdateFileSize", New Object() {AppType, AppEdition, IsNightlyBuild})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub GetUpdateFileSizeAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean)
            Me.GetUpdateFileSizeAsync(AppType, AppEdition, IsNightlyBuild, Nothing)
        End Sub
        
        Public Overloads Sub GetUpdateFileSizeAsync(ByVal AppType As Integer, ByVal AppEdition As Integer, ByVal IsNightlyBuild As Boolean, ByVal userState As Object)
            If (Me.GetUpdateFileSizeOperationCompleted Is Nothing) Then
                Me.GetUpdateFileSizeOperationCompleted = AddressOf Me.OnGetUpdateFileSizeOperationCompleted
            End If
            Me.InvokeAsync("GetUpdateFileSize", New Object() {AppType, AppEdition, IsNightlyBuild}, Me.GetUpdateFileSizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUpdateFileSizeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUpdateFileSizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUpdateFileSizeCompleted(Me, New GetUpdateFileSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes two strings instead of the three product arguments, and element 0 is cast to a
        ''' String array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_Update.asmx/GetChangeLogItems", RequestNamespace:="https://service.example/MBCS_Update.asmx", ResponseNamespace:="https://service.example/MBCS_Update.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetChangeLogItems(ByVal LocalVersion As String, ByVal UpdateVersion As String) As String()
            Dim results() As Object = Me.Invoke("GetChangeLogItems", New Object() {LocalVersion, UpdateVersion})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetChangeLogItemsAsync(ByVal LocalVersion As String, ByVal UpdateVersion As String)
            Me.GetChangeLogItemsAsync(LocalVersion, UpdateVersion, Nothing)
        End Sub
        
        Public Overloads Sub GetChangeLogItemsAsync(ByVal LocalVersion As String, ByVal UpdateVersion As String, ByVal userState As Object)
            If (Me.GetChangeLogItemsOperationCompleted Is Nothing) Then
                Me.GetChangeLogItemsOperationCompleted = AddressOf Me.OnGetChangeLogItemsOperationCompleted
            End If
            Me.InvokeAsync("GetChangeLogItems", New Object() {LocalVersion, UpdateVersion}, Me.GetChangeLogItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetChangeLogItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetChangeLogItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetChangeLogItemsCompleted(Me, New GetChangeLogItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The user state must be the same object passed to an Async overload; that call then
        ''' completes as cancelled, and reading Result on its event args throws.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL is treated as not local, and is checked first because New Uri rejects
            ' Nothing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL throws UriFormatException here, and the exception passes
            ' out of the constructor or the Url setter that called this.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Carries one GetVersion call's outcome to event handlers: the base class holds the error, the
    ''' cancelled flag and the user state, and this class adds the raw result array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The array from InvokeCompletedEventArgs, kept as is; it is only read after the error
        ''' check in Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call was cancelled or failed, the failure wrapped as its inner
                ' exception, so element 0 is never read from a failed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as GetVersionCompletedEventArgs, for GetFileName.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetFileNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as GetVersionCompletedEventArgs, for GetDownloadUrl.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDownloadUrlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as GetVersionCompletedEventArgs, but Result unboxes element 0 to Long.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUpdateFileSizeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Checked before unboxing, so a failed or cancelled call throws here instead of
                ' failing on the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same structure as GetVersionCompletedEventArgs, but Result yields the String array from
    ''' element 0.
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
                ' Ensures a cancelled or failed call throws before the array cast is tried.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
End Namespace
