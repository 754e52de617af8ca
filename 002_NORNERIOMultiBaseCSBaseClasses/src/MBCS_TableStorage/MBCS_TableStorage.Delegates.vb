' Handler types of the asynchronous calls of the web-service proxy MBCS_TableStorage.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_TableStorage

    ''' <summary>
    ''' Each handler receives the args class of the same name from MBCS_TableStorage.EventArgs.vb,
    ''' whose Result throws for a failed or cancelled call, so a handler should test e.Error and
    ''' e.Cancelled first.
    ''' </summary>
    Public Delegate Sub GetCreateDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetCreateDateCompletedEventArgs)
    Public Delegate Sub GetUserNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserNameCompletedEventArgs)
    ''' <summary>
    ''' GetIDTableType exists only in this namespace; its args expose an Integer Result.
    ''' </summary>
    Public Delegate Sub GetIDTableTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetIDTableTypeCompletedEventArgs)
    Public Delegate Sub GetDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetDescriptionCompletedEventArgs)
    Public Delegate Sub GetCountDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetCountDataCompletedEventArgs)
    Public Delegate Sub GetDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataCompletedEventArgs)
    Public Delegate Sub FieldsSQLCompletedEventHandler(ByVal sender As Object, ByVal e As FieldsSQLCompletedEventArgs)
    Public Delegate Sub GetDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSetCompletedEventArgs)
    Public Delegate Sub GetGUIDsCompletedEventHandler(ByVal sender As Object, ByVal e As GetGUIDsCompletedEventArgs)
    Public Delegate Sub ExistStorageCompletedEventHandler(ByVal sender As Object, ByVal e As ExistStorageCompletedEventArgs)
    Public Delegate Sub ExportCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As ExportCompleteCompletedEventArgs)
    Public Delegate Sub ImportCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As ImportCompleteCompletedEventArgs)
    Public Delegate Sub CreateStorageCompletedEventHandler(ByVal sender As Object, ByVal e As CreateStorageCompletedEventArgs)
    ''' <summary>
    ''' SendDataRows corresponds to SendDataRowsToStorage in MBCS_Storage; its args carry a Boolean
    ''' Result.
    ''' </summary>
    Public Delegate Sub SendDataRowsCompletedEventHandler(ByVal sender As Object, ByVal e As SendDataRowsCompletedEventArgs)
    ''' <summary>
    ''' DeleteStorage handlers get an Integer Result, unlike the Boolean of ExistStorage,
    ''' ExportComplete, ImportComplete and SendDataRows.
    ''' </summary>
    Public Delegate Sub DeleteStorageCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteStorageCompletedEventArgs)

End Namespace
