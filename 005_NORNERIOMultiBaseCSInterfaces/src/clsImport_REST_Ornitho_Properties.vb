''' <summary>
''' Carries options for a REST observation import: a SplittDetails flag, a date range that may stay
''' Nothing, an observer GUID, per-observer mapping entries, login fields, region and place-name
''' flags, and an item limit.
''' </summary>
Public Class clsImport_REST_Ornitho_Properties
    Public Property SplittDetails As Boolean = False
    Public Property StartDatum As Date? = Nothing
    Public Property EndDatum As Date? = Nothing
    Public Property GUID_Beobachter As String = ""
    Public Property BeobachterMapping As New Dictionary(Of String, BaseClasses.clsREST_Ornitho.udtMappingData)
    Public Property EMailAdresse As String = ""
    Public Property Password As String = ""
    Public Property ImportKreisZuRegion As Boolean
    Public Property ImportGemeindeZuOrtsbezeichnung As Boolean
    Public Property MaxItems As Integer = 0
End Class
