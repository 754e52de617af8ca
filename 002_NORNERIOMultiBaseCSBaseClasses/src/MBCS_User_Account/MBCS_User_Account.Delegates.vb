' Handler types of the asynchronous calls of the web-service proxy MBCS_User_Account.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_User_Account

    Public Delegate Sub SearchUserCompletedEventHandler(ByVal sender As Object, ByVal e As SearchUserCompletedEventArgs)
    Public Delegate Sub SearchUser_JSONCompletedEventHandler(ByVal sender As Object, ByVal e As SearchUser_JSONCompletedEventArgs)

End Namespace
