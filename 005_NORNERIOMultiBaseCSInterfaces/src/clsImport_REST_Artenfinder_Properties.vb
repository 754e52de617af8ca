' Holds the settings for one REST import as plain settable properties with neutral defaults:
' eBundeslaender.None, empty strings, no dates, every flag False and zero counts.
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsImport_REST_Artenfinder_Properties

    Public Property Bundesland As eBundeslaender = eBundeslaender.None

    Public Property GUID_Herkunft As String = ""

    Public Property Benutzername As String = ""

    Public Property PasswordSHA1 As String = ""

    ''' <summary>
    ''' Nullable, so an unset start or end date stays Nothing instead of Date.MinValue.
    ''' </summary>
    Public Property StartDatum As Date? = Nothing

    Public Property EndDatum As Date? = Nothing

    Public Property OnlyWithCoords As Boolean = False

    Public Property OnlyArten As Boolean = False

    Public Property OnlyProtectedArten As Boolean = False

    Public Property Token As String = ""

    Public Property Artentyp As Integer = 0

    Public Property MaxItems As Integer = 0

End Class
