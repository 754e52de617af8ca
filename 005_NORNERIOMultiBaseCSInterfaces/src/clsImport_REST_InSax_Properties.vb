' Holds login, session and download token strings and an optional date range for a REST import.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsImport_REST_InSax_Properties

  Sub New()

    ' Every string starts empty rather than Nothing; both dates start with no value.
    EMailAdresse = ""
    Password = ""
    StartDatum = Nothing
    EndDatum = Nothing
    SessionToken = ""
    ClientID = ""
    PortalName = ""
    DownloadToken = ""

  End Sub

  Public Property EMailAdresse As String
  Public Property Password As String
  Public Property StartDatum As Date?
  Public Property EndDatum As Date?
  Public Property SessionToken As String
  Public Property ClientID As String
  Public Property PortalName As String
  Public Property DownloadToken As String

End Class
