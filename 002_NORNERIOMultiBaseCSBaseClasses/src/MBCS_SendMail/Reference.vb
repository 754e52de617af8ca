' Wraps a SOAP mail-sending web service with two operations: a single-recipient send, and an
' extended send that takes recipient lists and attachments. Each operation can be called blocking
' or asynchronously. Blocking calls hand their arguments in order to the base protocol's Invoke
' and cast the first returned value to Boolean. Asynchronous calls go through InvokeAsync with a
' callback that is created lazily and wraps the raw completion data in a typed event argument
' before raising the matching Completed event. The Url and UseDefaultCredentials properties share
' a flag so that default credentials switched on for a localhost endpoint are switched off again
' when the endpoint moves elsewhere.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_SendMail
    
    ''' <summary>
    ''' Client proxy whose endpoint is read from application settings at construction and can be
    ''' changed afterwards through Url.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_SendMailSoap", [Namespace]:="https://service.example/MBCS_SendMail.asmx")>  _
    Public Class MBCS_SendMail
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for asynchronous SendMail, created on the first asynchronous call
        ''' and reused for every later one.
        ''' </summary>
        Private SendMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendMailExtendedOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' While False, the Url setter may turn default credentials off when leaving a localhost
        ''' endpoint. Any explicit credential assignment, or a non-local starting URL, sets it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url setter, which changes credentials only when a
            ' previous localhost endpoint was in effect.
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_SendMail_MBCS_SendMail
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed property sets the flag to True, so the next line must
                ' reset it to False. Otherwise this automatic choice would be mistaken for a
                ' caller's decision and never undone.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a non-local starting endpoint, later Url changes never alter the
                ' credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Declared Shadows, so this logic runs only when the property is reached through this
        ''' class type. A reference typed as the base class sets the base Url directly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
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
                MyBase.UseDefaultCredentials = value
                ' Any explicit assignment, even to the current value, stops the Url setter from
                ' changing credentials later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event SendMailCompleted As SendMailCompletedEventHandler
        
        Public Event SendMailExtendedCompleted As SendMailExtendedCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_SendMail.asmx/SendMail", RequestNamespace:="https://service.example/MBCS_SendMail.asmx", ResponseNamespace:="https://service.example/MBCS_SendMail.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMail(ByVal GUID_Application As String, ByVal From_Adress As String, ByVal From_DisplayName As String, ByVal To_Adress As String, ByVal Subject As String, ByVal Body As String) As Boolean
            ' Array order must match the service's parameter order. A SOAP fault or transport
            ' failure comes back as an exception from Invoke, not as a False result.
            Dim results() As Object = Me.Invoke("SendMail", New Object() {GUID_Application, From_Adress, From_DisplayName, To_Adress, Subject, Body})
            ' Only the first element is read; it holds the operation's Boolean return value.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SendMailAsync(ByVal GUID_Application As String, ByVal From_Adress As String, ByVal From_DisplayName As String, ByVal To_Adress As String, ByVal Subject As String, ByVal Body As String)
            Me.SendMailAsync(GUID_Application, From_Adress, From_DisplayName, To_Adress, Subject, Body, Nothing)
        End Sub
        
        Public Overloads Sub SendMailAsync(ByVal GUID_Application As String, ByVal From_Adress As String, ByVal From_DisplayName As String, ByVal To_Adress As String, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            If (Me.SendMailOperationCompleted Is Nothing) Then
                Me.SendMailOperationCompleted = AddressOf Me.OnSendMailOperationCompleted
            End If
            ' Returns at once. The outcome arrives later through OnSendMailOperationCompleted,
            ' with userState handed back unchanged.
            Me.InvokeAsync("SendMail", New Object() {GUID_Application, From_Adress, From_DisplayName, To_Adress, Subject, Body}, Me.SendMailOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendMailOperationCompleted(ByVal arg As Object)
            ' SendMailCompletedEvent is the event's implicit backing field. When no handler is
            ' attached, the completion, including any error, is discarded.
            If (Not (Me.SendMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMailCompleted(Me, New SendMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_SendMail.asmx/SendMailExtended", RequestNamespace:="https://service.example/MBCS_SendMail.asmx", ResponseNamespace:="https://service.example/MBCS_SendMail.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMailExtended(ByVal GUID_Application As String, ByVal From_Adress As String, ByVal From_DisplayName As String, ByVal To_Adresses() As String, ByVal Cc_Adresses() As String, ByVal Bcc_Adresses() As String, ByVal Subject As String, ByVal Body As String, ByVal Attachments_FileNames() As String, ByVal Attachments_Data()() As Byte) As Boolean
            ' The ten values go in the service's parameter order. Attachments_Data is a jagged
            ' array holding one byte array per element.
            Dim results() As Object = Me.Invoke("SendMailExtended", New Object() {GUID_Application, From_Adress, From_DisplayName, To_Adresses, Cc_Adresses, Bcc_Adresses, Subject, Body, Attachments_FileNames, Attachments_Data})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SendMailExtendedAsync(ByVal GUID_Application As String, ByVal From_Adress As String, ByVal From_DisplayName As String, ByVal To_Adresses() As String, ByVal Cc_Adresses() As String, ByVal Bcc_Adresses() As String, ByVal Subject As String, ByVal Body As String, ByVal Attachments_FileNames() As String, ByVal Attachments_Data()() As Byte)
            Me.SendMailExtendedAsync(GUID_Application, From_Adress, From_DisplayName, To_Adresses, Cc_Adresses, Bcc_Adresses, Subject, Body, Attachments_FileNames, Attachments_Data, Nothing)
        End Sub
        
        Public Overloads Sub SendMailExtendedAsync(ByVal GUID_Application As String, ByVal From_Adress As String, ByVal From_DisplayName As String, ByVal To_Adresses() As String, ByVal Cc_Adresses() As String, ByVal Bcc_Adresses() As String, ByVal Subject As String, ByVal Body As String, ByVal Attachments_FileNames() As String, ByVal Attachments_Data()() As Byte, ByVal userState As Object)
            If (Me.SendMailExtendedOperationCompleted Is Nothing) Then
                Me.SendMailExtendedOperationCompleted = AddressOf Me.OnSendMailExtendedOperationCompleted
            End If
            ' Uses its own delegate and event, separate from SendMail's, so completions of the two
            ' operations are never mixed up.
            Me.InvokeAsync("SendMailExtended", New Object() {GUID_Application, From_Adress, From_DisplayName, To_Adresses, Cc_Adresses, Bcc_Adresses, Subject, Body, Attachments_FileNames, Attachments_Data}, Me.SendMailExtendedOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendMailExtendedOperationCompleted(ByVal arg As Object)
            ' As with SendMail, nothing is raised and the outcome is lost when no handler is
            ' attached.
            If (Not (Me.SendMailExtendedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMailExtendedCompleted(Me, New SendMailExtendedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows  _
                Sub CancelAsync(ByVal userState As Object)
            ' A call cancelled here completes with Cancelled set, and reading Result on its event
            ' arguments then throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL throws UriFormatException here, which then propagates
            ' out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Typed completion data for asynchronous SendMail, built from the raw results, error,
    ''' cancellation flag and userState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw values returned by the invocation. These are only indexed after the error and
        ''' cancellation checks pass.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled. This guarantees results(0) is
                ' read only after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Typed completion data for asynchronous SendMailExtended; it follows the same rules as
    ''' SendMailCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SendMailExtendedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' The same guard as SendMail's Result: a failed or cancelled call throws instead
                ' of returning a value.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
