' Handler types of the asynchronous calls of the web-service proxy MBCS_UploadFile.vb: each
' event is raised with the event-args class its OnXxxOperationCompleted creates.
Namespace MBCS_UploadFile

    ''' <summary>
    ''' Download_Exists_File, Download_Get_FileSize, Download_Get_File and Download_Get_FilesSize
    ''' each have their own e type, so a handler's e parameter has to fit the event it is attached
    ''' to.
    ''' </summary>
    Public Delegate Sub Upload_Exists_FileCompletedEventHandler(ByVal sender As Object, ByVal e As Upload_Exists_FileCompletedEventArgs)
    Public Delegate Sub Download_Exists_FileCompletedEventHandler(ByVal sender As Object, ByVal e As Download_Exists_FileCompletedEventArgs)
    Public Delegate Sub Download_Get_FileSizeCompletedEventHandler(ByVal sender As Object, ByVal e As Download_Get_FileSizeCompletedEventArgs)
    Public Delegate Sub Download_Get_FileCompletedEventHandler(ByVal sender As Object, ByVal e As Download_Get_FileCompletedEventArgs)
    ''' <summary>
    ''' Download_Get_FilesSize differs from Download_Get_FileSize by one letter, yet the two handler
    ''' types are not interchangeable, because their e types differ.
    ''' </summary>
    Public Delegate Sub Download_Get_FilesSizeCompletedEventHandler(ByVal sender As Object, ByVal e As Download_Get_FilesSizeCompletedEventArgs)
    Public Delegate Sub Upload_FileCompletedEventHandler(ByVal sender As Object, ByVal e As Upload_FileCompletedEventArgs)
    Public Delegate Sub Upload_File_CheckSizeCompletedEventHandler(ByVal sender As Object, ByVal e As Upload_File_CheckSizeCompletedEventArgs)
    ''' <summary>
    ''' The Isolated variant and plain Upload_File_Parts_CheckSize are separate handler types, so a
    ''' handler for one does not bind to the other's event.
    ''' </summary>
    Public Delegate Sub Upload_File_Parts_CheckSize_IsolatedCompletedEventHandler(ByVal sender As Object, ByVal e As Upload_File_Parts_CheckSize_IsolatedCompletedEventArgs)
    Public Delegate Sub Upload_File_Parts_CheckSizeCompletedEventHandler(ByVal sender As Object, ByVal e As Upload_File_Parts_CheckSizeCompletedEventArgs)
    Public Delegate Sub Upload_File_PartsCompletedEventHandler(ByVal sender As Object, ByVal e As Upload_File_PartsCompletedEventArgs)

End Namespace
