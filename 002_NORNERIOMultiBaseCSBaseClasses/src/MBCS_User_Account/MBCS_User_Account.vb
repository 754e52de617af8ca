' Client proxy for a SOAP web service with two search operations, each offered as a blocking call
' and as an event-based asynchronous call. The synchronous methods pass their arguments in order
' to Invoke and cast the first returned value. The Async overloads hand the same arguments to
' InvokeAsync with a cached callback, which wraps the outcome in a typed completion-args object
' and raises the matching event. Url and UseDefaultCredentials are shadowed so that a flag records
' whether the caller chose the credential setting, which lets a move away from a local endpoint
' switch default credentials off only when the caller never set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_User_Account

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_User_AccountSoap", [Namespace]:="https://service.example/MBCS_User_Account.asmx")> _
    Public Class MBCS_User_Account
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Callback delegates, created on the first async call of each operation and reused
        ''' afterwards; they route InvokeAsync completions to the matching On…OperationCompleted
        ''' method.
        ''' </summary>
        Private SearchUserOperationCompleted As System.Threading.SendOrPostCallback

        Private SearchUser_JSONOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the credential choice is settled, either by any write to UseDefaultCredentials
        ''' or by the constructor for a non-local endpoint; while it is False, the Url setter may
        ''' turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New()
            ' This assignment runs the shadowed Url setter, whose credential test looks at the
            ' previous base URL rather than this one.
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_User_Account_MBCS_User_Account
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This write goes through the shadowed setter, which sets the flag to True, so the
                ' next line must reset it to False; swapping the two lines would leave the flag
                ' True.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, default credentials stay as the base class left them
                ' and are treated as settled, so later Url changes never alter them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the constructor picked a localhost URL on port 8080 and the caller
                ' never set credentials; assigning a remote host clears default credentials, while
                ' assigning localhost on port 5000 leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the flag stays False; moving back
                    ' to a local URL later does not turn default credentials on again.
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
                MyBase.UseDefaultCredentials = value
                ' Any write, even of the current value, marks the choice as the caller's and stops
                ' the Url setter from overriding it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        Public Event SearchUserCompleted As SearchUserCompletedEventHandler

        Public Event SearchUser_JSONCompleted As SearchUser_JSONCompletedEventHandler

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_Account.asmx/SearchUser", RequestNamespace:="https://service.example/MBCS_User_Account.asmx", ResponseNamespace:="https://service.example/MBCS_User_Account.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchUser(ByVal GUID_Application As String, ByVal SearchText As String) As Data.DataTable
            ' Arguments must follow the order the service declares; results(0) holds the single
            ' return value, and SOAP faults or transport errors are thrown from Invoke.
            Dim results() As Object = Me.Invoke("SearchUser", New Object() {GUID_Application, SearchText})
            Return CType(results(0), Data.DataTable)
        End Function

        Public Overloads Sub SearchUserAsync(ByVal GUID_Application As String, ByVal SearchText As String)
            ' Passes Nothing as userState, so the completion event reports Nothing in UserState.
            Me.SearchUserAsync(GUID_Application, SearchText, Nothing)
        End Sub

        Public Overloads Sub SearchUserAsync(ByVal GUID_Application As String, ByVal SearchText As String, ByVal userState As Object)
            ' Created lazily once and reused for every later call of this operation.
            If (Me.SearchUserOperationCompleted Is Nothing) Then
                Me.SearchUserOperationCompleted = AddressOf Me.OnSearchUserOperationCompleted
            End If
            Me.InvokeAsync("SearchUser", New Object() {GUID_Application, SearchText}, Me.SearchUserOperationCompleted, userState)
        End Sub

        Private Sub OnSearchUserOperationCompleted(ByVal arg As Object)
            ' SearchUserCompletedEvent is the event's hidden backing delegate; with no handler
            ' attached, the outcome, including any error, is silently dropped.
            If (Not (Me.SearchUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error and Cancelled are passed on unchanged; an error surfaces only
                ' when a handler reads Result.
                RaiseEvent SearchUserCompleted(Me, New SearchUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_User_Account.asmx/SearchUser_JSON", RequestNamespace:="https://service.example/MBCS_User_Account.asmx", ResponseNamespace:="https://service.example/MBCS_User_Account.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SearchUser_JSON(ByVal GUID_Application As String, ByVal SearchText As String) As String
            Dim results() As Object = Me.Invoke("SearchUser_JSON", New Object() {GUID_Application, SearchText})
            ' A Nothing return stays Nothing; any non-string value is converted under Option
            ' Strict Off.
            Return CType(results(0), String)
        End Function

        Public Overloads Sub SearchUser_JSONAsync(ByVal GUID_Application As String, ByVal SearchText As String)
            Me.SearchUser_JSONAsync(GUID_Application, SearchText, Nothing)
        End Sub

        Public Overloads Sub SearchUser_JSONAsync(ByVal GUID_Application As String, ByVal SearchText As String, ByVal userState As Object)
            If (Me.SearchUser_JSONOperationCompleted Is Nothing) Then
                Me.SearchUser_JSONOperationCompleted = AddressOf Me.OnSearchUser_JSONOperationCompleted
            End If
            Me.InvokeAsync("SearchUser_JSON", New Object() {GUID_Application, SearchText}, Me.SearchUser_JSONOperationCompleted, userState)
        End Sub

        Private Sub OnSearchUser_JSONOperationCompleted(ByVal arg As Object)
            ' As in the other completion method, nothing is raised when no handler is attached.
            If (Not (Me.SearchUser_JSONCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SearchUser_JSONCompleted(Me, New SearchUser_JSONCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Targets the pending call started with this same userState object.
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A null or empty URL counts as not local, so no Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes this constructor throw UriFormatException, which
            ' propagates out of the Url setter and the class constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: localhost on port 8080 gives True; localhost on the default port 80, or any
            ' other host, gives False; the host comparison ignores case.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class SearchUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Throws if the search failed or was cancelled, so a handler must check Error or
                ' Cancelled before it reads the table.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class SearchUser_JSONCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' A Nothing first element comes back as Nothing, so the JSON text must be
                ' null-checked before it is parsed.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

End Namespace
