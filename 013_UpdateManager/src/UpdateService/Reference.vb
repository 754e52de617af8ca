' Calls a remote SOAP service that returns update data for a named application as a DataSet.
' Callers use GetAppData to wait for the answer, or GetAppDataAsync, whose result arrives through
' the GetAppDataCompleted event as a GetAppDataCompletedEventArgs. The client starts at the
' endpoint address held in application settings. The shadowed Url and UseDefaultCredentials
' properties share one flag that records whether the caller chose the credentials. Default Windows
' credentials are switched on automatically for a local high-port endpoint, and this flag lets the
' Url setter switch them off again when the address moves elsewhere.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace UpdateService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="SWUpdateSoap", [Namespace]:="https://service.melrevik.de/Updates_V4.asmx")>  _
    Partial Public Class SWUpdate
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync; it is created on the first asynchronous call
        ''' and reused by every later one.
        ''' </summary>
        Private GetAppDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor switched default credentials on by itself for a local
        ''' endpoint; the Url setter resets those credentials only while this stays False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default._melrevik_Update_Manager_de_3_4_u_service_SWUpdate
            ' A localhost endpoint on port 1024 or above gets default credentials automatically,
            ' but the flag stays False so a later move to a remote address undoes it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Tests the current address before it is replaced: moving from a local high-port
                ' endpoint to a non-local address turns default credentials off, unless the caller
                ' set them explicitly.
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
                ' Any explicit assignment, True or False, protects the value from being reset by
                ' the Url setter.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event GetAppDataCompleted As GetAppDataCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.melrevik.de/Updates_V4.asmx/GetAppData", RequestNamespace:="https://service.melrevik.de/Updates_V4.asmx", ResponseNamespace:="https://service.melrevik.de/Updates_V4.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAppData(ByVal AppName As String) As System.Data.DataSet
            ' Invoke sends the request and blocks until the reply arrives, throwing on a SOAP
            ' fault or transport error; the single return value at index 0 is the DataSet.
            Dim results() As Object = Me.Invoke("GetAppData", New Object() {AppName})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAppDataAsync(ByVal AppName As String)
            Me.GetAppDataAsync(AppName, Nothing)
        End Sub
        
        Public Overloads Sub GetAppDataAsync(ByVal AppName As String, ByVal userState As Object)
            If (Me.GetAppDataOperationCompleted Is Nothing) Then
                Me.GetAppDataOperationCompleted = AddressOf Me.OnGetAppDataOperationCompleted
            End If
            Me.InvokeAsync("GetAppData", New Object() {AppName}, Me.GetAppDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppDataOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached; otherwise the completion is
            ' dropped.
            If (Not (Me.GetAppDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAppDataCompleted(Me, New GetAppDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The base class cancels the pending call that was started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Null or empty addresses count as non-local; a string that is not an absolute URI makes
        ''' the Uri constructor throw, which also reaches callers of the Url setter.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetAppDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw result array from the SOAP call; index 0 holds the DataSet.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Throws if the call failed or was cancelled, so Result should only be read after
                ' checking Error and Cancelled, or inside a Try.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetAppDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetAppDataCompletedEventArgs)
    
End Namespace
