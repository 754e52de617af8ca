' Handler types of the asynchronous calls of the web-service proxy MBCS_Storage.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_Storage

    ''' <summary>
    ''' Every handler here takes the sender as Object plus its own event-args type, the standard
    ''' .NET event shape, so it can be attached with AddHandler or a Handles clause, and several
    ''' handlers on one event run in the order they were added.
    ''' </summary>
    Public Delegate Sub HasPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As HasPasswordCompletedEventArgs)
    Public Delegate Sub CheckPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As CheckPasswordCompletedEventArgs)
    ''' <summary>
    ''' The four GetFFH handlers differ only in their args type; each delegate name must stay paired
    ''' with its args class, because the proxy's events refer to these types by name.
    ''' </summary>
    Public Delegate Sub GetFFHMinJahrCompletedEventHandler(ByVal sender As Object, ByVal e As GetFFHMinJahrCompletedEventArgs)
    Public Delegate Sub GetFFHMaxJahrCompletedEventHandler(ByVal sender As Object, ByVal e As GetFFHMaxJahrCompletedEventArgs)
    Public Delegate Sub GetFFHLRTMinJahrCompletedEventHandler(ByVal sender As Object, ByVal e As GetFFHLRTMinJahrCompletedEventArgs)
    Public Delegate Sub GetFFHLRTMaxJahrCompletedEventHandler(ByVal sender As Object, ByVal e As GetFFHLRTMaxJahrCompletedEventArgs)
    ''' <summary>
    ''' GetCreateDate, GetUserName, GetDescription, GetCountData and most names below are declared
    ''' again in MBCS_TableStorage; only the namespace keeps them apart, so code importing both must
    ''' qualify them.
    ''' </summary>
    Public Delegate Sub GetCreateDateCompletedEventHandler(ByVal sender As Object, ByVal e As GetCreateDateCompletedEventArgs)
    Public Delegate Sub GetUserNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserNameCompletedEventArgs)
    Public Delegate Sub GetDescriptionCompletedEventHandler(ByVal sender As Object, ByVal e As GetDescriptionCompletedEventArgs)
    Public Delegate Sub GetDataBaseNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataBaseNameCompletedEventArgs)
    Public Delegate Sub GetCountDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetCountDataCompletedEventArgs)
    Public Delegate Sub GetDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataCompletedEventArgs)
    Public Delegate Sub FieldsSQLCompletedEventHandler(ByVal sender As Object, ByVal e As FieldsSQLCompletedEventArgs)
    Public Delegate Sub GetDataSetCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataSetCompletedEventArgs)
    Public Delegate Sub GetGUIDsCompletedEventHandler(ByVal sender As Object, ByVal e As GetGUIDsCompletedEventArgs)
    ''' <summary>
    ''' GetDataset_Herkunft and GetIDs_Qualitaet have no counterpart in MBCS_TableStorage.
    ''' </summary>
    Public Delegate Sub GetDataset_HerkunftCompletedEventHandler(ByVal sender As Object, ByVal e As GetDataset_HerkunftCompletedEventArgs)
    Public Delegate Sub GetIDs_QualitaetCompletedEventHandler(ByVal sender As Object, ByVal e As GetIDs_QualitaetCompletedEventArgs)
    Public Delegate Sub ExistStorageCompletedEventHandler(ByVal sender As Object, ByVal e As ExistStorageCompletedEventArgs)
    Public Delegate Sub ExportCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As ExportCompleteCompletedEventArgs)
    Public Delegate Sub ImportCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As ImportCompleteCompletedEventArgs)
    Public Delegate Sub CreateStorageCompletedEventHandler(ByVal sender As Object, ByVal e As CreateStorageCompletedEventArgs)
    ''' <summary>
    ''' The table-storage proxy names its matching handler SendDataRowsCompletedEventHandler; the
    ''' two types are not interchangeable.
    ''' </summary>
    Public Delegate Sub SendDataRowsToStorageCompletedEventHandler(ByVal sender As Object, ByVal e As SendDataRowsToStorageCompletedEventArgs)
    Public Delegate Sub DeleteStorageCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteStorageCompletedEventArgs)

End Namespace
