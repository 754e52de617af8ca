' Handler types of the asynchronous calls of the web-service proxy MBCS_BirdBase.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_BirdBase

    Public Delegate Sub CountMeldungenCompletedEventHandler(ByVal sender As Object, ByVal e As CountMeldungenCompletedEventArgs)
    Public Delegate Sub MeldungFromServerByGUIDCompletedEventHandler(ByVal sender As Object, ByVal e As MeldungFromServerByGUIDCompletedEventArgs)

End Namespace
