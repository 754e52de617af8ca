''' <summary>
''' Holds a change flag, an optional DatumStart to DatumEnde range, credential strings and observer
''' keys; both dates start as Nothing.
''' </summary>
Public Class clsExport_REST_Ornitho_Properties

    Public Property ChangedBeobachtungen As Boolean = False
    Public Property DatumStart As Date? = Nothing
    Public Property DatumEnde As Date? = Nothing

    Public Property Password As String = ""
    Public Property EMailAdresse As String = ""

    Public Property GUID_Beobachter As String = ""
    Public Property Observer_ID As Integer = 0

End Class
