''' <summary>
''' Groups the settings for one REST import as plain settable properties whose defaults are zero IDs
''' and counts, empty strings, Nothing for all four nullable dates and False for every flag.
''' ArtMapping is initialised with New, so each new instance gets its own empty Integer-to-Integer
''' Dictionary rather than Nothing.
''' </summary>
Public Class clsImport_REST_Werbeo_Properties

    Public Property ID_Portal As Integer = 0

    Public Property PortalName As String = ""
    Public Property GUID_Herkunft As String = ""
    Public Property EMailAdresse As String = ""
    Public Property Password As String = ""
    Public Property ModifiedSince As Date? = Nothing
    Public Property StartDatum As Date? = Nothing
    Public Property EndDatum As Date? = Nothing
    Public Property OnlyWithCoords As Boolean = False
    Public Property OnlyArten As Boolean = False
    Public Property OnlyProtectedArten As Boolean = False
    Public Property SessionToken As String = ""
    Public Property WriteDataToUserFields As Boolean = False
    Public Property ID_Survey As Integer = 0
    Public Property SurveyName As String = ""
    Public Property ArtMapping As New Dictionary(Of Integer, Integer)
    Public Property MaxImportItems As Integer = 0
    Public Property MaxModifiedSince As Date? = Nothing

End Class
