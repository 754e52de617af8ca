' Handler types of the asynchronous calls of the web-service proxy Reference.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_SendMail

    Public Delegate Sub SendMailCompletedEventHandler(ByVal sender As Object, ByVal e As SendMailCompletedEventArgs)
    Public Delegate Sub SendMailExtendedCompletedEventHandler(ByVal sender As Object, ByVal e As SendMailExtendedCompletedEventArgs)

End Namespace
