' Handler types of the asynchronous calls of the web-service proxy MBCS_Cloud.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_Cloud_Web

    ''' <summary>
    ''' Every handler type here has the same sender-then-args shape and differs only in the type of
    ''' e. A handler method must therefore declare the args class of exactly the call it listens to,
    ''' or a type that class widens to.
    ''' </summary>
    Public Delegate Sub GetNumItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetNumItemsCompletedEventArgs)
    Public Delegate Sub CanSyncUserCompletedEventHandler(ByVal sender As Object, ByVal e As CanSyncUserCompletedEventArgs)
    Public Delegate Sub GetCloudNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetCloudNameCompletedEventArgs)
    Public Delegate Sub CanUploadDataCompletedEventHandler(ByVal sender As Object, ByVal e As CanUploadDataCompletedEventArgs)
    Public Delegate Sub CanDownloadDataCompletedEventHandler(ByVal sender As Object, ByVal e As CanDownloadDataCompletedEventArgs)
    Public Delegate Sub CloudLimitReachedCompletedEventHandler(ByVal sender As Object, ByVal e As CloudLimitReachedCompletedEventArgs)
    Public Delegate Sub GetCloudsCompletedEventHandler(ByVal sender As Object, ByVal e As GetCloudsCompletedEventArgs)
    Public Delegate Sub InsertComputerToCloudCompletedEventHandler(ByVal sender As Object, ByVal e As InsertComputerToCloudCompletedEventArgs)
    Public Delegate Sub DeleteDataCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteDataCompletedEventArgs)
    Public Delegate Sub IsVersionValidCompletedEventHandler(ByVal sender As Object, ByVal e As IsVersionValidCompletedEventArgs)
    ''' <summary>
    ''' DatenToServerDependent and DatenToServer are separate delegate types. One handler can serve
    ''' both events only if its second parameter is a type that both args classes widen to.
    ''' </summary>
    Public Delegate Sub DatenToServerDependentCompletedEventHandler(ByVal sender As Object, ByVal e As DatenToServerDependentCompletedEventArgs)
    Public Delegate Sub DatenToServerCompletedEventHandler(ByVal sender As Object, ByVal e As DatenToServerCompletedEventArgs)
    Public Delegate Sub DeletedRecordsFromServerCompletedEventHandler(ByVal sender As Object, ByVal e As DeletedRecordsFromServerCompletedEventArgs)
    ''' <summary>
    ''' The restore variant has its own args class and delegate, so a handler of
    ''' DeletedRecordsFromServerCompletedEventHandler does not match it just because the names
    ''' overlap.
    ''' </summary>
    Public Delegate Sub DeletedRecordsFromServerWithRestoreCompletedEventHandler(ByVal sender As Object, ByVal e As DeletedRecordsFromServerWithRestoreCompletedEventArgs)
    Public Delegate Sub DatenFromServerIDsByQueryCompletedEventHandler(ByVal sender As Object, ByVal e As DatenFromServerIDsByQueryCompletedEventArgs)
    Public Delegate Sub GetRequiredItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetRequiredItemsCompletedEventArgs)
    Public Delegate Sub GetMappingParentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetMappingParentsCompletedEventArgs)
    Public Delegate Sub DatenFromServerDependentCompletedEventHandler(ByVal sender As Object, ByVal e As DatenFromServerDependentCompletedEventArgs)
    Public Delegate Sub DatenFromServerByDateCompletedEventHandler(ByVal sender As Object, ByVal e As DatenFromServerByDateCompletedEventArgs)
    Public Delegate Sub GetNumItemsByDatumCompletedEventHandler(ByVal sender As Object, ByVal e As GetNumItemsByDatumCompletedEventArgs)
    ''' <summary>
    ''' DatenFromServerByDatum and DatenFromServerByDate are distinct types in spite of the similar
    ''' names, so keep them apart when wiring events.
    ''' </summary>
    Public Delegate Sub DatenFromServerByDatumCompletedEventHandler(ByVal sender As Object, ByVal e As DatenFromServerByDatumCompletedEventArgs)
    Public Delegate Sub DatenFromServerByIDsCompletedEventHandler(ByVal sender As Object, ByVal e As DatenFromServerByIDsCompletedEventArgs)
    Public Delegate Sub CheckLoginDataCompletedEventHandler(ByVal sender As Object, ByVal e As CheckLoginDataCompletedEventArgs)

End Namespace
