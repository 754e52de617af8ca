' A SOAP client proxy for a file upload and download web service, built on SoapHttpClientProtocol.
' Each remote operation has three parts. A blocking method packs its arguments into an Object
' array, passes it to Invoke and casts the first result. A pair of Async overloads binds a cached
' SendOrPostCallback on first use and calls InvokeAsync. A private handler turns the base class's
' InvokeCompletedEventArgs into a typed event. The shadowed Url and UseDefaultCredentials
' properties share one flag, so that moving from a localhost endpoint to another host drops
' default credentials that were only switched on implicitly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_UploadFile
    
    ''' <summary>
    ''' The binding name and namespace tie every SoapDocumentMethod below to one service binding.
    ''' DebuggerStepThrough makes the debugger step over these members. DesignerCategory "code"
    ''' opens the class in the code editor rather than the component designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_UploadFileSoap", [Namespace]:="https://service.example/MBCS_UploadFile.asmx")>  _
    Public Class MBCS_UploadFile
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field stays Nothing until the first asynchronous call of its
        ''' operation. That call stores the delegate to the matching private handler, and later
        ''' calls reuse it, so the delegate is created only once per instance.
        ''' </summary>
        Private Upload_Exists_FileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Download_Exists_FileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Download_Get_FileSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Download_Get_FileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Download_Get_FilesSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Upload_FileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Upload_File_CheckSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Upload_File_Parts_CheckSize_IsolatedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Upload_File_Parts_CheckSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Upload_File_PartsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True when the credential choice must be kept across Url changes: either the caller
        ''' assigned UseDefaultCredentials, or the constructor found a non-local endpoint. False
        ''' only while the constructor's implicit localhost choice is still in force.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from application settings and picks a starting credential mode, so
        ''' callers can use the proxy without setting either property themselves.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter, so the credential check in
            ' that setter runs against whatever Url the base class held before.
            Me.Url = My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_UploadFile_MBCS_UploadFile
            ' A localhost endpoint on a port of 1024 or higher gets default credentials switched
            ' on automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The shadowed setter on the line above has just set the flag to True. Resetting
                ' it here marks the choice as implicit. Without this step, the Url setter could
                ' never clear the credentials again.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag is set so that later Url changes leave
                ' UseDefaultCredentials alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also undo an automatic credential
        ''' choice. Callers that hold the object through a base-class reference bypass this logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are cleared only when all three conditions hold: the old Url
                ' is local, the credentials were not set explicitly, and the new Url is not local.
                ' Example: moving from localhost on port 8080 to a host named server on port 80
                ' clears them. Moving from localhost:8080 to localhost:9090 keeps them. Once a
                ' caller has assigned UseDefaultCredentials, nothing here changes it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through the
                    ' shadowed setter here would mark the value as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new value is stored only after the check, because the check has to read the
                ' previous Url from MyBase.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment through this property counts as explicit, even one that repeats the
        ''' current value. After that, the Url setter no longer touches the credentials.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is written before the flag is set. Both steps happen on every
                ' assignment.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each event below is raised by the private handler of the matching Async method. Its
        ''' typed args carry the results, the error, the cancellation state and the caller's
        ''' userState. The events are raised only for asynchronous calls, never for the blocking
        ''' methods.
        ''' </summary>
        Public Event Upload_Exists_FileCompleted As Upload_Exists_FileCompletedEventHandler
        
        Public Event Download_Exists_FileCompleted As Download_Exists_FileCompletedEventHandler
        
        Public Event Download_Get_FileSizeCompleted As Download_Get_FileSizeCompletedEventHandler
        
        Public Event Download_Get_FileCompleted As Download_Get_FileCompletedEventHandler
        
        Public Event Download_Get_FilesSizeCompleted As Download_Get_FilesSizeCompletedEventHandler
        
        Public Event Upload_FileCompleted As Upload_FileCompletedEventHandler
        
        Public Event Upload_File_CheckSizeCompleted As Upload_File_CheckSizeCompletedEventHandler
        
        Public Event Upload_File_Parts_CheckSize_IsolatedCompleted As Upload_File_Parts_CheckSize_IsolatedCompletedEventHandler
        
        Public Event Upload_File_Parts_CheckSizeCompleted As Upload_File_Parts_CheckSizeCompletedEventHandler
        
        Public Event Upload_File_PartsCompleted As Upload_File_PartsCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP action and the request and response namespaces are taken from this attribute.
        ''' The operation name passed to Invoke must equal this method's name, because Invoke looks
        ''' the method up by that string to read the attribute. Literal use with Wrapped parameters
        ''' places every argument inside one element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Upload_Exists_File", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Upload_Exists_File(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal NumBytes As Long) As Integer
            ' The argument order in the array must match the parameter order of the method. A SOAP
            ' fault from the service is raised here as an exception, so no result is returned in
            ' that case. results(0) holds the operation's return value.
            Dim results() As Object = Me.Invoke("Upload_Exists_File", New Object() {GUID_Application, GUID_File, FileName, NumBytes})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' This overload passes Nothing as userState. The state only lets a completion handler tell
        ''' calls apart, and it is the value that CancelAsync uses to identify a call.
        ''' </summary>
        Public Overloads Sub Upload_Exists_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal NumBytes As Long)
            Me.Upload_Exists_FileAsync(GUID_Application, GUID_File, FileName, NumBytes, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is bound on first use and reused afterwards. InvokeAsync returns at once,
        ''' and the result arrives later through the Upload_Exists_FileCompleted event.
        ''' </summary>
        Public Overloads Sub Upload_Exists_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal NumBytes As Long, ByVal userState As Object)
            If (Me.Upload_Exists_FileOperationCompleted Is Nothing) Then
                Me.Upload_Exists_FileOperationCompleted = AddressOf Me.OnUpload_Exists_FileOperationCompleted
            End If
            Me.InvokeAsync("Upload_Exists_File", New Object() {GUID_Application, GUID_File, FileName, NumBytes}, Me.Upload_Exists_FileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this handler when the request finishes. In the event-based pattern
        ''' it runs on the synchronization context that was current when the Async method was
        ''' called. When nobody is subscribed, the completion is simply dropped.
        ''' </summary>
        Private Sub OnUpload_Exists_FileOperationCompleted(ByVal arg As Object)
            If (Not (Me.Upload_Exists_FileCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the callback argument, so
                ' this cast reads Results, Error, Cancelled and UserState from it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Upload_Exists_FileCompleted(Me, New Upload_Exists_FileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Checks a file on the download side. It sends three strings and reads back an Integer
        ''' status. Its meaning is defined by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Download_Exists_File", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Download_Exists_File(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String) As Integer
            Dim results() As Object = Me.Invoke("Download_Exists_File", New Object() {GUID_Application, GUID_File, FileName})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Download_Exists_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String)
            Me.Download_Exists_FileAsync(GUID_Application, GUID_File, FileName, Nothing)
        End Sub
        
        Public Overloads Sub Download_Exists_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal userState As Object)
            If (Me.Download_Exists_FileOperationCompleted Is Nothing) Then
                Me.Download_Exists_FileOperationCompleted = AddressOf Me.OnDownload_Exists_FileOperationCompleted
            End If
            Me.InvokeAsync("Download_Exists_File", New Object() {GUID_Application, GUID_File, FileName}, Me.Download_Exists_FileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownload_Exists_FileOperationCompleted(ByVal arg As Object)
            ' The event field is tested before the args are built. Without a subscriber, no args
            ' object is allocated and the result is discarded.
            If (Not (Me.Download_Exists_FileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Download_Exists_FileCompleted(Me, New Download_Exists_FileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The file size comes back as an Integer, so any value this call returns lies within the
        ''' Int32 range.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Download_Get_FileSize", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Download_Get_FileSize(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String) As Integer
            Dim results() As Object = Me.Invoke("Download_Get_FileSize", New Object() {GUID_Application, GUID_File, FileName})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Download_Get_FileSizeAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String)
            Me.Download_Get_FileSizeAsync(GUID_Application, GUID_File, FileName, Nothing)
        End Sub
        
        Public Overloads Sub Download_Get_FileSizeAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal userState As Object)
            If (Me.Download_Get_FileSizeOperationCompleted Is Nothing) Then
                Me.Download_Get_FileSizeOperationCompleted = AddressOf Me.OnDownload_Get_FileSizeOperationCompleted
            End If
            Me.InvokeAsync("Download_Get_FileSize", New Object() {GUID_Application, GUID_File, FileName}, Me.Download_Get_FileSizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownload_Get_FileSizeOperationCompleted(ByVal arg As Object)
            If (Not (Me.Download_Get_FileSizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Download_Get_FileSizeCompleted(Me, New Download_Get_FileSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response element is declared base64Binary. The whole file content arrives decoded as
        ''' one Byte array in a single response, so memory use grows with the file size.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Download_Get_File", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Download_Get_File(ByVal GUID_Application As String, ByVal GUID_File As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("Download_Get_File", New Object() {GUID_Application, GUID_File})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub Download_Get_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String)
            Me.Download_Get_FileAsync(GUID_Application, GUID_File, Nothing)
        End Sub
        
        Public Overloads Sub Download_Get_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal userState As Object)
            If (Me.Download_Get_FileOperationCompleted Is Nothing) Then
                Me.Download_Get_FileOperationCompleted = AddressOf Me.OnDownload_Get_FileOperationCompleted
            End If
            Me.InvokeAsync("Download_Get_File", New Object() {GUID_Application, GUID_File}, Me.Download_Get_FileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownload_Get_FileOperationCompleted(ByVal arg As Object)
            If (Not (Me.Download_Get_FileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Download_Get_FileCompleted(Me, New Download_Get_FileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DataSet and receives one back. Both are serialized as XML together with their
        ''' schema. The returned DataSet is built from the response and is a separate object from
        ''' the Files argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Download_Get_FilesSize", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Download_Get_FilesSize(ByVal GUID_Application As String, ByVal Files As System.Data.DataSet) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("Download_Get_FilesSize", New Object() {GUID_Application, Files})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub Download_Get_FilesSizeAsync(ByVal GUID_Application As String, ByVal Files As System.Data.DataSet)
            Me.Download_Get_FilesSizeAsync(GUID_Application, Files, Nothing)
        End Sub
        
        Public Overloads Sub Download_Get_FilesSizeAsync(ByVal GUID_Application As String, ByVal Files As System.Data.DataSet, ByVal userState As Object)
            If (Me.Download_Get_FilesSizeOperationCompleted Is Nothing) Then
                Me.Download_Get_FilesSizeOperationCompleted = AddressOf Me.OnDownload_Get_FilesSizeOperationCompleted
            End If
            Me.InvokeAsync("Download_Get_FilesSize", New Object() {GUID_Application, Files}, Me.Download_Get_FilesSizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownload_Get_FilesSizeOperationCompleted(ByVal arg As Object)
            If (Not (Me.Download_Get_FilesSizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Download_Get_FilesSizeCompleted(Me, New Download_Get_FilesSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the whole file in one request. Bytes is encoded as base64, which makes the request
        ''' body about four thirds of the raw length. Example: 3,000,000 bytes travel as 4,000,000
        ''' characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Upload_File", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Upload_File(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Bytes() As Byte) As Integer
            Dim results() As Object = Me.Invoke("Upload_File", New Object() {GUID_Application, GUID_File, FileName, Bytes})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Upload_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal Bytes() As Byte)
            Me.Upload_FileAsync(GUID_Application, GUID_File, FileName, Bytes, Nothing)
        End Sub
        
        Public Overloads Sub Upload_FileAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal Bytes() As Byte, ByVal userState As Object)
            If (Me.Upload_FileOperationCompleted Is Nothing) Then
                Me.Upload_FileOperationCompleted = AddressOf Me.OnUpload_FileOperationCompleted
            End If
            Me.InvokeAsync("Upload_File", New Object() {GUID_Application, GUID_File, FileName, Bytes}, Me.Upload_FileOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpload_FileOperationCompleted(ByVal arg As Object)
            If (Not (Me.Upload_FileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Upload_FileCompleted(Me, New Upload_FileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as Upload_File, but the declared FileSize is sent along as a separate Integer after
        ''' the bytes. Any comparison between the two is made by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Upload_File_CheckSize", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Upload_File_CheckSize(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Bytes() As Byte, ByVal FileSize As Integer) As Integer
            Dim results() As Object = Me.Invoke("Upload_File_CheckSize", New Object() {GUID_Application, GUID_File, FileName, Bytes, FileSize})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Upload_File_CheckSizeAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal Bytes() As Byte, ByVal FileSize As Integer)
            Me.Upload_File_CheckSizeAsync(GUID_Application, GUID_File, FileName, Bytes, FileSize, Nothing)
        End Sub
        
        Public Overloads Sub Upload_File_CheckSizeAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal Bytes() As Byte, ByVal FileSize As Integer, ByVal userState As Object)
            If (Me.Upload_File_CheckSizeOperationCompleted Is Nothing) Then
                Me.Upload_File_CheckSizeOperationCompleted = AddressOf Me.OnUpload_File_CheckSizeOperationCompleted
            End If
            Me.InvokeAsync("Upload_File_CheckSize", New Object() {GUID_Application, GUID_File, FileName, Bytes, FileSize}, Me.Upload_File_CheckSizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpload_File_CheckSizeOperationCompleted(ByVal arg As Object)
            If (Not (Me.Upload_File_CheckSizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Upload_File_CheckSizeCompleted(Me, New Upload_File_CheckSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one chunk of a multi-part upload. FirstPart and LastPart mark where the sequence
        ''' starts and ends. FileSize is the declared total, and GUID_User is sent last. A caller
        ''' has to issue the parts in order, because each request carries only its own chunk.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Upload_File_Parts_CheckSize_Isolated", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Upload_File_Parts_CheckSize_Isolated(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Bytes() As Byte, ByVal FileSize As Integer, ByVal GUID_User As String) As Integer
            Dim results() As Object = Me.Invoke("Upload_File_Parts_CheckSize_Isolated", New Object() {GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, FileSize, GUID_User})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Upload_File_Parts_CheckSize_IsolatedAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, ByVal Bytes() As Byte, ByVal FileSize As Integer, ByVal GUID_User As String)
            Me.Upload_File_Parts_CheckSize_IsolatedAsync(GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, FileSize, GUID_User, Nothing)
        End Sub
        
        Public Overloads Sub Upload_File_Parts_CheckSize_IsolatedAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, ByVal Bytes() As Byte, ByVal FileSize As Integer, ByVal GUID_User As String, ByVal userState As Object)
            If (Me.Upload_File_Parts_CheckSize_IsolatedOperationCompleted Is Nothing) Then
                Me.Upload_File_Parts_CheckSize_IsolatedOperationCompleted = AddressOf Me.OnUpload_File_Parts_CheckSize_IsolatedOperationCompleted
            End If
            ' All eight values are sent in the same positions as in the blocking method. Changing
            ' the order in only one of the two places would send mismatched fields to the service.
            Me.InvokeAsync("Upload_File_Parts_CheckSize_Isolated", New Object() {GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, FileSize, GUID_User}, Me.Upload_File_Parts_CheckSize_IsolatedOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpload_File_Parts_CheckSize_IsolatedOperationCompleted(ByVal arg As Object)
            If (Not (Me.Upload_File_Parts_CheckSize_IsolatedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Upload_File_Parts_CheckSize_IsolatedCompleted(Me, New Upload_File_Parts_CheckSize_IsolatedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The same chunked upload as the Isolated variant, without GUID_User. Seven values are
        ''' sent, ending with FileSize.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Upload_File_Parts_CheckSize", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Upload_File_Parts_CheckSize(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Bytes() As Byte, ByVal FileSize As Integer) As Integer
            Dim results() As Object = Me.Invoke("Upload_File_Parts_CheckSize", New Object() {GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, FileSize})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Upload_File_Parts_CheckSizeAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, ByVal Bytes() As Byte, ByVal FileSize As Integer)
            Me.Upload_File_Parts_CheckSizeAsync(GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, FileSize, Nothing)
        End Sub
        
        Public Overloads Sub Upload_File_Parts_CheckSizeAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, ByVal Bytes() As Byte, ByVal FileSize As Integer, ByVal userState As Object)
            If (Me.Upload_File_Parts_CheckSizeOperationCompleted Is Nothing) Then
                Me.Upload_File_Parts_CheckSizeOperationCompleted = AddressOf Me.OnUpload_File_Parts_CheckSizeOperationCompleted
            End If
            Me.InvokeAsync("Upload_File_Parts_CheckSize", New Object() {GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, FileSize}, Me.Upload_File_Parts_CheckSizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpload_File_Parts_CheckSizeOperationCompleted(ByVal arg As Object)
            If (Not (Me.Upload_File_Parts_CheckSizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Upload_File_Parts_CheckSizeCompleted(Me, New Upload_File_Parts_CheckSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The basic chunked upload: only the FirstPart and LastPart flags and the chunk bytes,
        ''' with no declared total size.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_UploadFile.asmx/Upload_File_Parts", RequestNamespace:="https://service.example/MBCS_UploadFile.asmx", ResponseNamespace:="https://service.example/MBCS_UploadFile.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Upload_File_Parts(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Bytes() As Byte) As Integer
            Dim results() As Object = Me.Invoke("Upload_File_Parts", New Object() {GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub Upload_File_PartsAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, ByVal Bytes() As Byte)
            Me.Upload_File_PartsAsync(GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes, Nothing)
        End Sub
        
        Public Overloads Sub Upload_File_PartsAsync(ByVal GUID_Application As String, ByVal GUID_File As String, ByVal FileName As String, ByVal FirstPart As Boolean, ByVal LastPart As Boolean, ByVal Bytes() As Byte, ByVal userState As Object)
            If (Me.Upload_File_PartsOperationCompleted Is Nothing) Then
                Me.Upload_File_PartsOperationCompleted = AddressOf Me.OnUpload_File_PartsOperationCompleted
            End If
            ' Each chunk uploaded this way is a separate request with its own completion event.
            ' Firing several chunks at once does not guarantee that they arrive in order.
            Me.InvokeAsync("Upload_File_Parts", New Object() {GUID_Application, GUID_File, FileName, FirstPart, LastPart, Bytes}, Me.Upload_File_PartsOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpload_File_PartsOperationCompleted(ByVal arg As Object)
            If (Not (Me.Upload_File_PartsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Upload_File_PartsCompleted(Me, New Upload_File_PartsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call that was started with the same userState. Its
        ''' completion event is then raised with Cancelled set to True instead of a result.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing value returns False before any parsing. The empty check compares
            ' references against String.Empty.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor needs an absolute URI. It throws UriFormatException for a
            ' relative or malformed string, and that exception propagates to the constructor or
            ' the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
