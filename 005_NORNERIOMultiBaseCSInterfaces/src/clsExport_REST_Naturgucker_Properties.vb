''' <summary>
''' Holds PasswordMD5 and EMailAdresse as strings, both starting empty, not Nothing.
''' </summary>
Public Class clsExport_REST_Naturgucker_Properties

    Public Property PasswordMD5 As String = ""
    Public Property EMailAdresse As String = ""

End Class
