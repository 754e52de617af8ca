''' <summary>
''' Holds PasswordMD5 and Benutzername as strings, each starting empty rather than Nothing.
''' </summary>
Public Class clsExport_REST_Coleoweb_Properties

    Public Property PasswordMD5 As String = ""
    Public Property Benutzername As String = ""

End Class
