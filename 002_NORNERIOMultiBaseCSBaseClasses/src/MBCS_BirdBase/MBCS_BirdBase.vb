' Client proxy for a SOAP web service with two operations: CountMeldungen takes an eWorkStatus and
' returns an Integer, and MeldungFromServerByGUID takes a GUID string and a RingnummerText string
' and returns a DataSet. Each operation has a blocking call through Invoke and asynchronous
' overloads through InvokeAsync. The asynchronous path uses a callback delegate created on first
' use, which raises a Completed event carrying a typed event-args object. Url and
' UseDefaultCredentials are shadowed so that default credentials enabled automatically for a
' localhost endpoint are switched off again when the endpoint moves away from localhost.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services.Protocols

Namespace MBCS_BirdBase

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_BirdBaseSoap", [Namespace]:="https://webservice.example/MBCS_BirdBase.asmx")>  _
Public Class MBCS_BirdBase
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Callback for asynchronous CountMeldungen calls; it stays Nothing until the first
    ''' asynchronous call and is reused after that.
    ''' </summary>
    Private CountMeldungenOperationCompleted As System.Threading.SendOrPostCallback
    
    Private MeldungFromServerByGUIDOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' False only when the constructor enabled default credentials by itself for a local endpoint.
    ''' Any caller assignment to UseDefaultCredentials sets it to True, which stops the Url setter
    ''' from touching credentials.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    '''<remarks/>
    Public Sub New()
        MyBase.New
        ' The endpoint comes from application settings and is assigned through the shadowed Url
        ' setter below.
        Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_BirdBase_MBCS_BirdBase
        ' For a localhost endpoint on port 1024 or higher, default credentials are turned on but
        ' marked as not explicit.
        If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
            Me.UseDefaultCredentials = true
            ' This must come after the assignment above, because the shadowed
            ' UseDefaultCredentials setter has just set the flag to True.
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' A non-local starting endpoint counts as an explicit choice, so later Url changes
            ' never alter credentials.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set
            ' Credentials are cleared only when all three conditions hold: the old URL is local,
            ' the credentials were set automatically, and the new URL is not local. Moving from
            ' localhost port 8080 to another host clears them. Moving between two localhost ports
            ' keeps them.
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                ' This writes the base property directly, so the explicit flag stays False.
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
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    '''<remarks/>
    Public Event CountMeldungenCompleted As CountMeldungenCompletedEventHandler
    
    '''<remarks/>
    Public Event MeldungFromServerByGUIDCompleted As MeldungFromServerByGUIDCompletedEventHandler
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_BirdBase.asmx/CountMeldungen", RequestNamespace:="https://webservice.example/MBCS_BirdBase.asmx", ResponseNamespace:="https://webservice.example/MBCS_BirdBase.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function CountMeldungen(ByVal ID_Status As eWorkStatus) As Integer
        ' Invoke sends the request and blocks until the reply arrives; element 0 holds the return
        ' value.
        Dim results() As Object = Me.Invoke("CountMeldungen", New Object() {ID_Status})
        Return CType(results(0),Integer)
    End Function
    
    '''<remarks/>
    Public Overloads Sub CountMeldungenAsync(ByVal ID_Status As eWorkStatus)
        Me.CountMeldungenAsync(ID_Status, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub CountMeldungenAsync(ByVal ID_Status As eWorkStatus, ByVal userState As Object)
        ' The delegate is built only once and shared by every asynchronous CountMeldungen call.
        If (Me.CountMeldungenOperationCompleted Is Nothing) Then
            Me.CountMeldungenOperationCompleted = AddressOf Me.OnCountMeldungenOperationCompleted
        End If
        ' userState is handed back in the event args and is the key that CancelAsync uses.
        Me.InvokeAsync("CountMeldungen", New Object() {ID_Status}, Me.CountMeldungenOperationCompleted, userState)
    End Sub
    
    Private Sub OnCountMeldungenOperationCompleted(ByVal arg As Object)
        ' CountMeldungenCompletedEvent is the event's backing delegate. It is Nothing when no
        ' handler is attached, and then no args are built.
        If (Not (Me.CountMeldungenCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The error and cancel state are passed along unchanged, and reading Result on the
            ' args rethrows them.
            RaiseEvent CountMeldungenCompleted(Me, New CountMeldungenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://webservice.example/MBCS_BirdBase.asmx/MeldungFromServerByGUID", RequestNamespace:="https://webservice.example/MBCS_BirdBase.asmx", ResponseNamespace:="https://webservice.example/MBCS_BirdBase.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function MeldungFromServerByGUID(ByVal GUID_Meldung As String, ByVal RingnummerText As String) As System.Data.DataSet
        ' Arguments go in the order GUID_Meldung, then RingnummerText; the reply's first element
        ' is cast to a DataSet.
        Dim results() As Object = Me.Invoke("MeldungFromServerByGUID", New Object() {GUID_Meldung, RingnummerText})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    '''<remarks/>
    Public Overloads Sub MeldungFromServerByGUIDAsync(ByVal GUID_Meldung As String, ByVal RingnummerText As String)
        Me.MeldungFromServerByGUIDAsync(GUID_Meldung, RingnummerText, Nothing)
    End Sub
    
    '''<remarks/>
    Public Overloads Sub MeldungFromServerByGUIDAsync(ByVal GUID_Meldung As String, ByVal RingnummerText As String, ByVal userState As Object)
        If (Me.MeldungFromServerByGUIDOperationCompleted Is Nothing) Then
            Me.MeldungFromServerByGUIDOperationCompleted = AddressOf Me.OnMeldungFromServerByGUIDOperationCompleted
        End If
        ' This shares the same lazily created callback pattern as the CountMeldungen asynchronous
        ' call.
        Me.InvokeAsync("MeldungFromServerByGUID", New Object() {GUID_Meldung, RingnummerText}, Me.MeldungFromServerByGUIDOperationCompleted, userState)
    End Sub
    
    Private Sub OnMeldungFromServerByGUIDOperationCompleted(ByVal arg As Object)
        If (Not (Me.MeldungFromServerByGUIDCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent MeldungFromServerByGUIDCompleted(Me, New MeldungFromServerByGUIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    '''<remarks/>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        ' Cancels the pending asynchronous call that was started with the same userState.
        MyBase.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' A URL counts as local when its host equals localHost, ignoring case, and its port is 1024 or
    ''' above: localhost:8080 is local, localhost:80 is not. Nothing or an empty string gives False,
    ''' while other malformed strings make the Uri constructor throw.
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
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class CountMeldungenCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Raw reply array from the invocation; only element 0 is read.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As Integer
        Get
            ' Throws if the call failed or was cancelled, so a value is returned only for a
            ' successful call.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Integer)
        End Get
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class MeldungFromServerByGUIDCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    '''<remarks/>
    Public ReadOnly Property Result() As System.Data.DataSet
        Get
            ' Same guard as above, then element 0 is cast to a DataSet.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),System.Data.DataSet)
        End Get
    End Property
End Class

End Namespace
