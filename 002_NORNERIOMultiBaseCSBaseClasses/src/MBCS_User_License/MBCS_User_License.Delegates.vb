' Handler types of the asynchronous calls of the web-service proxy MBCS_User_License.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_User_License

    ''' <summary>
    ''' Every e type in this namespace derives from AsyncCompletedEventArgs. Through VB's relaxed
    ''' delegate conversion, one method taking (Object, AsyncCompletedEventArgs) can therefore serve
    ''' any of these events, for example to check e.Error or e.Cancelled in one place. Reading
    ''' Result still needs the specific e type.
    ''' </summary>
    Public Delegate Sub ExclusiveUserNameCompletedEventHandler(ByVal sender As Object, ByVal e As ExclusiveUserNameCompletedEventArgs)
    Public Delegate Sub Import_StartCompletedEventHandler(ByVal sender As Object, ByVal e As Import_StartCompletedEventArgs)
    Public Delegate Sub Import_StopCompletedEventHandler(ByVal sender As Object, ByVal e As Import_StopCompletedEventArgs)
    Public Delegate Sub Import_CanStartCompletedEventHandler(ByVal sender As Object, ByVal e As Import_CanStartCompletedEventArgs)
    Public Delegate Sub Import_RenewCompletedEventHandler(ByVal sender As Object, ByVal e As Import_RenewCompletedEventArgs)
    Public Delegate Sub HasImportCompletedEventHandler(ByVal sender As Object, ByVal e As HasImportCompletedEventArgs)
    ''' <summary>
    ''' Messages_Get, whose args carry a String array, and Message_Add, whose args carry an Integer,
    ''' differ only by one letter in the event part of their names, but their handlers are not
    ''' interchangeable.
    ''' </summary>
    Public Delegate Sub Messages_GetCompletedEventHandler(ByVal sender As Object, ByVal e As Messages_GetCompletedEventArgs)
    Public Delegate Sub Message_AddCompletedEventHandler(ByVal sender As Object, ByVal e As Message_AddCompletedEventArgs)
    Public Delegate Sub GetUserDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserDatasetCompletedEventArgs)
    Public Delegate Sub Session_LogOffCompletedEventHandler(ByVal sender As Object, ByVal e As Session_LogOffCompletedEventArgs)
    Public Delegate Sub Session_RenewCompletedEventHandler(ByVal sender As Object, ByVal e As Session_RenewCompletedEventArgs)
    ''' <summary>
    ''' Session_LogIn delivers a Vertraege.MBCS_Session_License_Data object as Result, while
    ''' Session_LogOff and Session_Renew deliver a Boolean.
    ''' </summary>
    Public Delegate Sub Session_LogInCompletedEventHandler(ByVal sender As Object, ByVal e As Session_LogInCompletedEventArgs)
    Public Delegate Sub Licenses_CountCompletedEventHandler(ByVal sender As Object, ByVal e As Licenses_CountCompletedEventArgs)
    Public Delegate Sub Licenses_UsedCompletedEventHandler(ByVal sender As Object, ByVal e As Licenses_UsedCompletedEventArgs)
    Public Delegate Sub Licenses_ValidToCompletedEventHandler(ByVal sender As Object, ByVal e As Licenses_ValidToCompletedEventArgs)
    Public Delegate Sub HasLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As HasLicenseCompletedEventArgs)

End Namespace
