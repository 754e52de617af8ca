' Handler types of the asynchronous calls of the web-service proxy Reference.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_Update

    Public Delegate Sub GetVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionCompletedEventArgs)
    Public Delegate Sub GetFileNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileNameCompletedEventArgs)
    Public Delegate Sub GetDownloadUrlCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownloadUrlCompletedEventArgs)
    Public Delegate Sub GetUpdateFileSizeCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpdateFileSizeCompletedEventArgs)
    Public Delegate Sub GetChangeLogItemsCompletedEventHandler(ByVal sender As Object, ByVal e As GetChangeLogItemsCompletedEventArgs)

End Namespace
