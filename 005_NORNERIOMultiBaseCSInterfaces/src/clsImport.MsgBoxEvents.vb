' Forwards the info and error message-box events raised by _Import_MBCS_MultiBaseCS as this
' class's own events with unchanged text, and declares delegate types for message-box and wait-bar
' handlers.
Partial Public Class clsImport

    ''' <summary>
    ''' Handles attaches this to whatever object the WithEvents field _Import_MBCS_MultiBaseCS
    ''' currently holds, so nothing is relayed while it is Nothing.
    ''' </summary>
    Private Sub _Import_MBCS_MultiBaseCS_ShowMsgBox_Info(InfoText As String) Handles _Import_MBCS_MultiBaseCS.ShowMsgBox_Info
        RaiseEvent ShowMsgBox_Info(InfoText)
    End Sub

    Private Sub _Import_MBCS_MultiBaseCS_ShowMsgBox_Error(ErrorText As String) Handles _Import_MBCS_MultiBaseCS.ShowMsgBox_Error
        RaiseEvent ShowMsgBox_Error(ErrorText)
    End Sub

    Public Delegate Sub CloseWaitBarEventHandler()
    Public Delegate Sub ShowMsgBox_ErrorEventHandler(ErrorText As String)
    Public Delegate Sub ShowMsgBox_InfoEventHandler(InfoText As String)
    Public Delegate Sub ShowWaitBarEventHandler(sText As String)

End Class
