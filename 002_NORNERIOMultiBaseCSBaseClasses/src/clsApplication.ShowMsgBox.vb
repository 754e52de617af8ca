' Shows modal message boxes with one OK button and the caller's title, with a warning icon for
' errors and an information icon otherwise.
Partial Public Class clsApplication

    ''' <summary>
    ''' Warning box with its own caption.
    ''' </summary>
    Public Sub ShowMsgBox_Error(ByVal Title As String, ByVal ErrorMsg As String)
        MessageBox.Show(ErrorMsg, Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Public Sub ShowMsgBox_Info(ByVal Title As String, ByVal InfoMsg As String)
        ' MessageBox.Show takes the text first and the title second, the reverse of this method's
        ' parameters.
        MessageBox.Show(InfoMsg, Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
