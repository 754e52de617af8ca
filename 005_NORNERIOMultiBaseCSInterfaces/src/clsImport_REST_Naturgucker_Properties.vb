''' <summary>
''' Carries query options for a REST observation import: observer and origin GUIDs, a WGS 84 centre
''' point and radius, filter flags, login fields, a date range whose bounds may stay Nothing, and an
''' item limit.
''' </summary>
Public Class clsImport_REST_Naturgucker_Properties
    Public Property GUID_Beobachter As String = ""
    Public Property GUID_Herkunft As String = ""
    Public Property xWGS84 As Double = 0
    Public Property yWGS84 As Double = 0
    Public Property Radius As Integer = 0
    Public Property OnlyUserData As Boolean = False
    Public Property OnlyWithCoords As Boolean = False
    Public Property OnlyArten As Boolean = False
    Public Property OnlyProtectedArten As Boolean = False
    Public Property EMailAdresse As String = ""
    Public Property PasswordMD5 As String = ""
    Public Property StartDatum As Date? = Nothing
    Public Property EndDatum As Date? = Nothing
    Public Property MaxItems As Integer = 0
End Class
