' Client proxy for a remote SOAP table-storage service. Each public operation either blocks on
' Invoke and converts the first returned value to a Visual Basic type, or starts InvokeAsync and
' reports the outcome later through a matching Completed event. Every asynchronous operation
' follows one pattern: a lazily created SendOrPostCallback field points to a private
' On...OperationCompleted handler, which repackages the InvokeCompletedEventArgs into a typed args
' object and raises the event only when it has subscribers. The constructor reads the endpoint
' from application settings. The shadowed Url and UseDefaultCredentials properties share the
' useDefaultCredentialsSetExplicitly flag, so default credentials that were switched on
' automatically for a localhost endpoint on port 1024 or higher are switched off again when the
' URL moves elsewhere, unless a caller set them. CancelAsync aborts a pending asynchronous call,
' identified by its userState.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_TableStorage
    
    ''' <summary>
    ''' The binding name ties every SoapDocumentMethod below to one service binding.
    ''' DebuggerStepThrough makes the debugger step over these members. DesignerCategory "code"
    ''' makes the class open in the code editor rather than a designer surface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="MBCS_TableStorageSoap", [Namespace]:="https://service.example/MBCS_TableStorage.asmx")>  _
    Public Class MBCS_TableStorage
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field stays Nothing until the first asynchronous call of its
        ''' operation, which stores a delegate to the matching private handler. Every later call
        ''' reuses that delegate, so one instance allocates it only once per operation.
        ''' </summary>
        Private GetCreateDateOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetUserNameAsync, which creates it on its first call.
        ''' </summary>
        Private GetUserNameOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetIDTableTypeAsync, which creates it on its first
        ''' call.
        ''' </summary>
        Private GetIDTableTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetDescriptionAsync, which creates it on its first
        ''' call.
        ''' </summary>
        Private GetDescriptionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetCountDataAsync, which creates it on its first call.
        ''' </summary>
        Private GetCountDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetDataAsync, which creates it on its first call.
        ''' </summary>
        Private GetDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for FieldsSQLAsync, which creates it on its first call.
        ''' </summary>
        Private FieldsSQLOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetDataSetAsync, which creates it on its first call.
        ''' </summary>
        Private GetDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for GetGUIDsAsync, which creates it on its first call.
        ''' </summary>
        Private GetGUIDsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ExistStorageAsync, which creates it on its first call.
        ''' </summary>
        Private ExistStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ExportCompleteAsync, which creates it on its first
        ''' call.
        ''' </summary>
        Private ExportCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for ImportCompleteAsync, which creates it on its first
        ''' call.
        ''' </summary>
        Private ImportCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for CreateStorageAsync, which creates it on its first
        ''' call.
        ''' </summary>
        Private CreateStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for SendDataRowsAsync, which creates it on its first call.
        ''' </summary>
        Private SendDataRowsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds the completion delegate for DeleteStorageAsync, which creates it on its first
        ''' call.
        ''' </summary>
        Private DeleteStorageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False means the current UseDefaultCredentials value was chosen automatically for a
        ''' localhost endpoint, so the Url setter may undo it. True means a caller chose the value,
        ''' or the starting endpoint was not local, and the Url setter then leaves credentials
        ''' alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below, not the base property
            ' directly. The endpoint string comes from the project's settings, so the target
            ' service can be changed in configuration.
            Me.Url = Global.NORNERIO.MultiBaseCS.BaseClasses.My.MySettings.Default.AK_MultiBaseCS_BaseClasses_MBCS_TableStorage_MBCS_TableStorage
            ' Example: an endpoint on host localhost with port 8080 counts as local, while the
            ' same host on port 80 or any other host name does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must come after the assignment above, because the UseDefaultCredentials
                ' setter always sets the flag to true. Resetting it to False marks the credential
                ' choice as automatic, so a later move away from localhost can clear it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With a non-local start the flag is True, so the Url setter's condition can never
                ' hold. A later switch to a localhost URL therefore does not turn default
                ' credentials on.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that a change of endpoint can also adjust credentials before the
        ''' new address is stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old URL is local, credentials were only set
                ' automatically, and the new URL is not local. Example: moving from localhost:8080
                ' to a remote host clears default credentials, while moving from localhost:8080 to
                ' localhost:9090 keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes through MyBase rather than Me so the flag stays False; going through
                    ' the shadowed property would mark the change as explicit.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the check, because the check has to read
                ' the old URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any assignment, true or false, records that
        ''' credentials were chosen by a caller.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once set, this flag stops the Url setter from ever resetting credentials on this
                ' instance, since nothing in this class sets it back to False except the
                ' constructor.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once per completed GetCreateDateAsync call, including failed or cancelled calls.
        ''' The base class posts completion through the synchronization context that was current
        ''' when the call started, so handlers in a UI app run on that thread.
        ''' </summary>
        Public Event GetCreateDateCompleted As GetCreateDateCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetUserNameAsync call finishes. The args carry either the result or the
        ''' error, together with the caller's userState.
        ''' </summary>
        Public Event GetUserNameCompleted As GetUserNameCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetIDTableTypeAsync call finishes.
        ''' </summary>
        Public Event GetIDTableTypeCompleted As GetIDTableTypeCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetDescriptionAsync call finishes.
        ''' </summary>
        Public Event GetDescriptionCompleted As GetDescriptionCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetCountDataAsync call finishes.
        ''' </summary>
        Public Event GetCountDataCompleted As GetCountDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetDataAsync call finishes.
        ''' </summary>
        Public Event GetDataCompleted As GetDataCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a FieldsSQLAsync call finishes.
        ''' </summary>
        Public Event FieldsSQLCompleted As FieldsSQLCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetDataSetAsync call finishes.
        ''' </summary>
        Public Event GetDataSetCompleted As GetDataSetCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a GetGUIDsAsync call finishes.
        ''' </summary>
        Public Event GetGUIDsCompleted As GetGUIDsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when an ExistStorageAsync call finishes.
        ''' </summary>
        Public Event ExistStorageCompleted As ExistStorageCompletedEventHandler
        
        ''' <summary>
        ''' Raised when an ExportCompleteAsync call finishes.
        ''' </summary>
        Public Event ExportCompleteCompleted As ExportCompleteCompletedEventHandler
        
        ''' <summary>
        ''' Raised when an ImportCompleteAsync call finishes.
        ''' </summary>
        Public Event ImportCompleteCompleted As ImportCompleteCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a CreateStorageAsync call finishes.
        ''' </summary>
        Public Event CreateStorageCompleted As CreateStorageCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a SendDataRowsAsync call finishes.
        ''' </summary>
        Public Event SendDataRowsCompleted As SendDataRowsCompletedEventHandler
        
        ''' <summary>
        ''' Raised when a DeleteStorageAsync call finishes.
        ''' </summary>
        Public Event DeleteStorageCompleted As DeleteStorageCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal, wrapped style: the two arguments are serialized as child elements of a
        ''' wrapper element named after the operation, in the request namespace. The call blocks
        ''' until the response arrives. A SOAP fault or transport failure surfaces as an exception
        ''' from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetCreateDate", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCreateDate(ByVal GUID_Application As String, ByVal ID_Storage As String) As Date
            ' The operation name passed to Invoke must match this method's SOAP mapping, and the
            ' array order must match the parameter order, because the serializer pairs them by
            ' position.
            Dim results() As Object = Me.Invoke("GetCreateDate", New Object() {GUID_Application, ID_Storage})
            ' results(0) holds the return value. If it is Nothing, CType yields the default Date
            ' value rather than throwing.
            Return CType(results(0),Date)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState, so the call cannot be singled out
        ''' later by a distinct userState in CancelAsync.
        ''' </summary>
        Public Overloads Sub GetCreateDateAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            Me.GetCreateDateAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub GetCreateDateAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate. Because of this, the field is non-null
            ' only after the first asynchronous call.
            If (Me.GetCreateDateOperationCompleted Is Nothing) Then
                Me.GetCreateDateOperationCompleted = AddressOf Me.OnGetCreateDateOperationCompleted
            End If
            ' Returns at once. The base class later calls the stored delegate with an
            ' InvokeCompletedEventArgs that carries results, error, cancellation flag and
            ' userState.
            Me.InvokeAsync("GetCreateDate", New Object() {GUID_Application, ID_Storage}, Me.GetCreateDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCreateDateOperationCompleted(ByVal arg As Object)
            ' GetCreateDateCompletedEvent is the hidden backing field Visual Basic creates for the
            ' event. It is Nothing when there are no subscribers, and the args object is then not
            ' built at all.
            If (Not (Me.GetCreateDateCompletedEvent) Is Nothing) Then
                ' The base class always supplies an InvokeCompletedEventArgs here, so the direct
                ' cast does not fail for callbacks registered above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCreateDateCompleted(Me, New GetCreateDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends both identifiers and returns the service's string answer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetUserName", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserName(ByVal GUID_Application As String, ByVal ID_Storage As String) As String
            Dim results() As Object = Me.Invoke("GetUserName", New Object() {GUID_Application, ID_Storage})
            ' CStr leaves a Nothing result as Nothing, so callers must be ready for a null string.
            Return CStr(results(0))
        End Function
        
        Public Overloads Sub GetUserNameAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            Me.GetUserNameAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub GetUserNameAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Only the first call wires the delegate. Later calls, even concurrent ones, share it
            ' and are told apart by userState.
            If (Me.GetUserNameOperationCompleted Is Nothing) Then
                Me.GetUserNameOperationCompleted = AddressOf Me.OnGetUserNameOperationCompleted
            End If
            Me.InvokeAsync("GetUserName", New Object() {GUID_Application, ID_Storage}, Me.GetUserNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserNameOperationCompleted(ByVal arg As Object)
            ' Skips building the typed args when no handler is attached to GetUserNameCompleted.
            If (Not (Me.GetUserNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserNameCompleted(Me, New GetUserNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that returns the integer type identifier the service reports for the
        ''' storage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetIDTableType", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIDTableType(ByVal GUID_Application As String, ByVal ID_Storage As String) As Integer
            Dim results() As Object = Me.Invoke("GetIDTableType", New Object() {GUID_Application, ID_Storage})
            ' CInt converts a Nothing result to 0, so a missing value cannot be told apart from a
            ' real 0.
            Return CInt(results(0))
        End Function
        
        Public Overloads Sub GetIDTableTypeAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            Me.GetIDTableTypeAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub GetIDTableTypeAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Creates the completion delegate on first use, then reuses it for every later call.
            If (Me.GetIDTableTypeOperationCompleted Is Nothing) Then
                Me.GetIDTableTypeOperationCompleted = AddressOf Me.OnGetIDTableTypeOperationCompleted
            End If
            Me.InvokeAsync("GetIDTableType", New Object() {GUID_Application, ID_Storage}, Me.GetIDTableTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetIDTableTypeOperationCompleted(ByVal arg As Object)
            ' Raises GetIDTableTypeCompleted only when it has subscribers. Results, Error,
            ' Cancelled and UserState are passed through unchanged.
            If (Not (Me.GetIDTableTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIDTableTypeCompleted(Me, New GetIDTableTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call returning the service's description text for the storage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetDescription", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDescription(ByVal GUID_Application As String, ByVal ID_Storage As String) As String
            Dim results() As Object = Me.Invoke("GetDescription", New Object() {GUID_Application, ID_Storage})
            ' A Nothing result stays Nothing after CStr.
            Return CStr(results(0))
        End Function
        
        Public Overloads Sub GetDescriptionAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            Me.GetDescriptionAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub GetDescriptionAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Lazy wiring of the delegate, the same as in every other async operation here.
            If (Me.GetDescriptionOperationCompleted Is Nothing) Then
                Me.GetDescriptionOperationCompleted = AddressOf Me.OnGetDescriptionOperationCompleted
            End If
            Me.InvokeAsync("GetDescription", New Object() {GUID_Application, ID_Storage}, Me.GetDescriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDescriptionOperationCompleted(ByVal arg As Object)
            ' The typed args wrap the raw Results array. Reading the value from it is left to
            ' GetDescriptionCompletedEventArgs.
            If (Not (Me.GetDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDescriptionCompleted(Me, New GetDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes four arguments, so the wrapper element carries four child elements in this order:
        ''' application, storage, table name, filter text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetCountData", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCountData(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String) As Integer
            ' The order in the array must stay in step with the parameter list. Swapping TableName
            ' and FilterText here would send each value under the wrong element.
            Dim results() As Object = Me.Invoke("GetCountData", New Object() {GUID_Application, ID_Storage, TableName, FilterText})
            ' A Nothing result becomes 0 through CInt.
            Return CInt(results(0))
        End Function
        
        Public Overloads Sub GetCountDataAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String)
            ' Forwards with Nothing as userState.
            Me.GetCountDataAsync(GUID_Application, ID_Storage, TableName, FilterText, Nothing)
        End Sub
        
        Public Overloads Sub GetCountDataAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal userState As Object)
            ' First call stores the delegate, later calls reuse it.
            If (Me.GetCountDataOperationCompleted Is Nothing) Then
                Me.GetCountDataOperationCompleted = AddressOf Me.OnGetCountDataOperationCompleted
            End If
            Me.InvokeAsync("GetCountData", New Object() {GUID_Application, ID_Storage, TableName, FilterText}, Me.GetCountDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetCountDataOperationCompleted(ByVal arg As Object)
            ' Only subscribers of GetCountDataCompleted cause the args object to be created.
            If (Not (Me.GetCountDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCountDataCompleted(Me, New GetCountDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The seven arguments, including the integer MaxRows and the string LastItemGUID, go out
        ''' as elements in this order. The response is deserialized into a DataSet by the XML
        ''' serializer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetData", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetData(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal MaxRows As Integer, ByVal LastItemGUID As String) As DataSet
            ' MaxRows is boxed into the argument array as an Integer, and the serializer writes it
            ' as an integer element.
            Dim results() As Object = Me.Invoke("GetData", New Object() {GUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID})
            ' The cast expects a DataSet or Nothing. A Nothing result passes through as Nothing.
            Return CType(results(0),DataSet)
        End Function
        
        Public Overloads Sub GetDataAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal MaxRows As Integer, ByVal LastItemGUID As String)
            ' Forwards all seven values plus Nothing as userState.
            Me.GetDataAsync(GUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID, Nothing)
        End Sub
        
        Public Overloads Sub GetDataAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal MaxRows As Integer, ByVal LastItemGUID As String, ByVal userState As Object)
            ' The delegate is created once per instance and shared by every GetDataAsync call.
            If (Me.GetDataOperationCompleted Is Nothing) Then
                Me.GetDataOperationCompleted = AddressOf Me.OnGetDataOperationCompleted
            End If
            ' Uses the same argument array layout as the blocking GetData, so both paths send
            ' identical requests.
            Me.InvokeAsync("GetData", New Object() {GUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID}, Me.GetDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataOperationCompleted(ByVal arg As Object)
            ' Raises GetDataCompleted only when it has handlers. Errors reach the handler through
            ' the args' Error, not as an exception.
            If (Not (Me.GetDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataCompleted(Me, New GetDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that sends the table name and the ExcludeFieldNames text, and returns the
        ''' service's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/FieldsSQL", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FieldsSQL(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal ExcludeFieldNames As String) As String
            ' Arguments travel in the order application, storage, table name, excluded field
            ' names.
            Dim results() As Object = Me.Invoke("FieldsSQL", New Object() {GUID_Application, ID_Storage, TableName, ExcludeFieldNames})
            ' CStr keeps a Nothing result as Nothing.
            Return CStr(results(0))
        End Function
        
        Public Overloads Sub FieldsSQLAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal ExcludeFieldNames As String)
            ' Forwards with Nothing as userState.
            Me.FieldsSQLAsync(GUID_Application, ID_Storage, TableName, ExcludeFieldNames, Nothing)
        End Sub
        
        Public Overloads Sub FieldsSQLAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal ExcludeFieldNames As String, ByVal userState As Object)
            ' Wires OnFieldsSQLOperationCompleted on first use only.
            If (Me.FieldsSQLOperationCompleted Is Nothing) Then
                Me.FieldsSQLOperationCompleted = AddressOf Me.OnFieldsSQLOperationCompleted
            End If
            Me.InvokeAsync("FieldsSQL", New Object() {GUID_Application, ID_Storage, TableName, ExcludeFieldNames}, Me.FieldsSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnFieldsSQLOperationCompleted(ByVal arg As Object)
            ' Only subscribers of FieldsSQLCompleted cause the typed args to be built.
            If (Not (Me.FieldsSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FieldsSQLCompleted(Me, New FieldsSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the sSQL string as the third element and returns the service's DataSet response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetDataSet", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSet(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal sSQL As String) As DataSet
            ' Three arguments, in the order application, storage, sSQL.
            Dim results() As Object = Me.Invoke("GetDataSet", New Object() {GUID_Application, ID_Storage, sSQL})
            ' The direct cast to DataSet lets Nothing through unchanged.
            Return CType(results(0),DataSet)
        End Function
        
        Public Overloads Sub GetDataSetAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal sSQL As String)
            ' Forwards with Nothing as userState.
            Me.GetDataSetAsync(GUID_Application, ID_Storage, sSQL, Nothing)
        End Sub
        
        Public Overloads Sub GetDataSetAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal sSQL As String, ByVal userState As Object)
            ' Creates the completion delegate the first time any GetDataSetAsync call runs.
            If (Me.GetDataSetOperationCompleted Is Nothing) Then
                Me.GetDataSetOperationCompleted = AddressOf Me.OnGetDataSetOperationCompleted
            End If
            Me.InvokeAsync("GetDataSet", New Object() {GUID_Application, ID_Storage, sSQL}, Me.GetDataSetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDataSetOperationCompleted(ByVal arg As Object)
            ' When GetDataSetCompleted has no handlers, the completed result is dropped without
            ' being wrapped.
            If (Not (Me.GetDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDataSetCompleted(Me, New GetDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five arguments, ending with GUIDFieldName. The response is deserialized into a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/GetGUIDs", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetGUIDs(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String) As DataSet
            ' The argument order must match the parameter list: application, storage, table,
            ' filter, field name.
            Dim results() As Object = Me.Invoke("GetGUIDs", New Object() {GUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName})
            ' A Nothing result is returned as Nothing.
            Return CType(results(0),DataSet)
        End Function
        
        Public Overloads Sub GetGUIDsAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String)
            ' Forwards with Nothing as userState.
            Me.GetGUIDsAsync(GUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName, Nothing)
        End Sub
        
        Public Overloads Sub GetGUIDsAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal FilterText As String, ByVal GUIDFieldName As String, ByVal userState As Object)
            ' Lazy delegate creation, shared by every GetGUIDsAsync call.
            If (Me.GetGUIDsOperationCompleted Is Nothing) Then
                Me.GetGUIDsOperationCompleted = AddressOf Me.OnGetGUIDsOperationCompleted
            End If
            Me.InvokeAsync("GetGUIDs", New Object() {GUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName}, Me.GetGUIDsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetGUIDsOperationCompleted(ByVal arg As Object)
            ' Raises GetGUIDsCompleted only when it has subscribers.
            If (Not (Me.GetGUIDsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetGUIDsCompleted(Me, New GetGUIDsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call that returns the service's Boolean answer for the given application and
        ''' storage identifiers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/ExistStorage", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExistStorage(ByVal GUID_Application As String, ByVal ID_Storage As String) As Boolean
            Dim results() As Object = Me.Invoke("ExistStorage", New Object() {GUID_Application, ID_Storage})
            ' CBool turns a Nothing result into False, so a missing value reads as "does not
            ' exist".
            Return CBool(results(0))
        End Function
        
        Public Overloads Sub ExistStorageAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            ' Forwards with Nothing as userState.
            Me.ExistStorageAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub ExistStorageAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' First call wires the delegate. Later calls reuse it.
            If (Me.ExistStorageOperationCompleted Is Nothing) Then
                Me.ExistStorageOperationCompleted = AddressOf Me.OnExistStorageOperationCompleted
            End If
            Me.InvokeAsync("ExistStorage", New Object() {GUID_Application, ID_Storage}, Me.ExistStorageOperationCompleted, userState)
        End Sub
        
        Private Sub OnExistStorageOperationCompleted(ByVal arg As Object)
            ' Only subscribers of ExistStorageCompleted cause the args object to be created.
            If (Not (Me.ExistStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExistStorageCompleted(Me, New ExistStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call returning the service's Boolean reply for the storage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/ExportComplete", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExportComplete(ByVal GUID_Application As String, ByVal ID_Storage As String) As Boolean
            Dim results() As Object = Me.Invoke("ExportComplete", New Object() {GUID_Application, ID_Storage})
            ' A Nothing result becomes False through CBool.
            Return CBool(results(0))
        End Function
        
        Public Overloads Sub ExportCompleteAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            ' Forwards with Nothing as userState.
            Me.ExportCompleteAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub ExportCompleteAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.ExportCompleteOperationCompleted Is Nothing) Then
                Me.ExportCompleteOperationCompleted = AddressOf Me.OnExportCompleteOperationCompleted
            End If
            Me.InvokeAsync("ExportComplete", New Object() {GUID_Application, ID_Storage}, Me.ExportCompleteOperationCompleted, userState)
        End Sub
        
        Private Sub OnExportCompleteOperationCompleted(ByVal arg As Object)
            ' Raises ExportCompleteCompleted only when it has handlers.
            If (Not (Me.ExportCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExportCompleteCompleted(Me, New ExportCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call returning the service's Boolean reply for the storage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/ImportComplete", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ImportComplete(ByVal GUID_Application As String, ByVal ID_Storage As String) As Boolean
            Dim results() As Object = Me.Invoke("ImportComplete", New Object() {GUID_Application, ID_Storage})
            ' A Nothing result becomes False through CBool.
            Return CBool(results(0))
        End Function
        
        Public Overloads Sub ImportCompleteAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            ' Forwards with Nothing as userState.
            Me.ImportCompleteAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub ImportCompleteAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.ImportCompleteOperationCompleted Is Nothing) Then
                Me.ImportCompleteOperationCompleted = AddressOf Me.OnImportCompleteOperationCompleted
            End If
            Me.InvokeAsync("ImportComplete", New Object() {GUID_Application, ID_Storage}, Me.ImportCompleteOperationCompleted, userState)
        End Sub
        
        Private Sub OnImportCompleteOperationCompleted(ByVal arg As Object)
            ' Raises ImportCompleteCompleted only when it has handlers.
            If (Not (Me.ImportCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ImportCompleteCompleted(Me, New ImportCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike most operations, this takes no storage identifier. It sends the application GUID,
        ''' an integer table type, a description, a user name and an e-mail, and returns the
        ''' service's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/CreateStorage", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateStorage(ByVal GUID_Application As String, ByVal ID_TableType As Integer, ByVal Description As String, ByVal UserName As String, ByVal EMail As String) As String
            ' ID_TableType is boxed as an Integer. The other values are strings and go out as
            ' elements in parameter order.
            Dim results() As Object = Me.Invoke("CreateStorage", New Object() {GUID_Application, ID_TableType, Description, UserName, EMail})
            ' CStr leaves a Nothing reply as Nothing.
            Return CStr(results(0))
        End Function
        
        Public Overloads Sub CreateStorageAsync(ByVal GUID_Application As String, ByVal ID_TableType As Integer, ByVal Description As String, ByVal UserName As String, ByVal EMail As String)
            ' Forwards all five values with Nothing as userState.
            Me.CreateStorageAsync(GUID_Application, ID_TableType, Description, UserName, EMail, Nothing)
        End Sub
        
        Public Overloads Sub CreateStorageAsync(ByVal GUID_Application As String, ByVal ID_TableType As Integer, ByVal Description As String, ByVal UserName As String, ByVal EMail As String, ByVal userState As Object)
            ' Creates the delegate on first use, then reuses it.
            If (Me.CreateStorageOperationCompleted Is Nothing) Then
                Me.CreateStorageOperationCompleted = AddressOf Me.OnCreateStorageOperationCompleted
            End If
            Me.InvokeAsync("CreateStorage", New Object() {GUID_Application, ID_TableType, Description, UserName, EMail}, Me.CreateStorageOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateStorageOperationCompleted(ByVal arg As Object)
            ' Only subscribers of CreateStorageCompleted cause the args object to be built.
            If (Not (Me.CreateStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateStorageCompleted(Me, New CreateStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The caller's DataSet is XML-serialized into the request together with the table and key
        ''' field names. The service's Boolean reply is returned.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/SendDataRows", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendDataRows(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal KeyFieldName As String, ByVal oDataset As DataSet) As Boolean
            ' oDataset is placed last in the array, matching its position in the parameter list.
            Dim results() As Object = Me.Invoke("SendDataRows", New Object() {GUID_Application, ID_Storage, TableName, KeyFieldName, oDataset})
            ' A Nothing reply becomes False through CBool.
            Return CBool(results(0))
        End Function
        
        Public Overloads Sub SendDataRowsAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal KeyFieldName As String, ByVal oDataset As DataSet)
            ' Forwards with Nothing as userState.
            Me.SendDataRowsAsync(GUID_Application, ID_Storage, TableName, KeyFieldName, oDataset, Nothing)
        End Sub
        
        Public Overloads Sub SendDataRowsAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal TableName As String, ByVal KeyFieldName As String, ByVal oDataset As DataSet, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.SendDataRowsOperationCompleted Is Nothing) Then
                Me.SendDataRowsOperationCompleted = AddressOf Me.OnSendDataRowsOperationCompleted
            End If
            ' The DataSet is serialized when the request is written. Changing it between this call
            ' and completion may therefore affect what is sent.
            Me.InvokeAsync("SendDataRows", New Object() {GUID_Application, ID_Storage, TableName, KeyFieldName, oDataset}, Me.SendDataRowsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendDataRowsOperationCompleted(ByVal arg As Object)
            ' Raises SendDataRowsCompleted only when it has handlers.
            If (Not (Me.SendDataRowsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendDataRowsCompleted(Me, New SendDataRowsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Blocking call returning the service's integer reply for the storage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://service.example/MBCS_TableStorage.asmx/DeleteStorage", RequestNamespace:="https://service.example/MBCS_TableStorage.asmx", ResponseNamespace:="https://service.example/MBCS_TableStorage.asmx", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteStorage(ByVal GUID_Application As String, ByVal ID_Storage As String) As Integer
            Dim results() As Object = Me.Invoke("DeleteStorage", New Object() {GUID_Application, ID_Storage})
            ' A Nothing reply becomes 0 through CInt.
            Return CInt(results(0))
        End Function
        
        Public Overloads Sub DeleteStorageAsync(ByVal GUID_Application As String, ByVal ID_Storage As String)
            ' Forwards with Nothing as userState.
            Me.DeleteStorageAsync(GUID_Application, ID_Storage, Nothing)
        End Sub
        
        Public Overloads Sub DeleteStorageAsync(ByVal GUID_Application As String, ByVal ID_Storage As String, ByVal userState As Object)
            ' Creates the delegate on first use.
            If (Me.DeleteStorageOperationCompleted Is Nothing) Then
                Me.DeleteStorageOperationCompleted = AddressOf Me.OnDeleteStorageOperationCompleted
            End If
            Me.InvokeAsync("DeleteStorage", New Object() {GUID_Application, ID_Storage}, Me.DeleteStorageOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteStorageOperationCompleted(ByVal arg As Object)
            ' Raises DeleteStorageCompleted only when it has handlers.
            If (Not (Me.DeleteStorageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteStorageCompleted(Me, New DeleteStorageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending asynchronous call started with
        ''' this userState. That call's Completed event then reports Cancelled as true.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the String.Empty reference count as not local, so an unset URL never
            ' triggers the credential rules.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw. That exception then
            ' reaches the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' A URL with no explicit port takes the scheme's default port, such as 80 or 443,
            ' which is below 1024 and so fails this test.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
