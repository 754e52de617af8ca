''' <summary>
''' Holds five strings, from Password to PortalName, and each starts empty rather than Nothing.
''' </summary>
Public Class clsExport_REST_InSax_Properties

    Public Property Password As String = ""
    Public Property EMailAdresse As String = ""

    Public Property SessionToken As String = ""

    Public Property ClientID As String = ""
    Public Property PortalName As String = ""

End Class
