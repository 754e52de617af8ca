' Plain data holder for license, validity, sync and proxy settings whose public fields default to
' empty, zero, False or Nothing, except Proxy_Modus, which starts at 1.
Namespace Components
Public Class clsDataBaseLicenseData
    Public GUID_License As String = ""
    Public AppTitle As String = ""
    Public AppEdition As Integer = 0
    Public AppRights As String = ""
    Public Licensee As String = ""
    Public CountLicenses As Integer = 0
    Public NextSyncDate As DateTime?
    Public ValidityDate As DateTime?
    Public DBData_InValidDays As Integer = 0
    Public DBData_LicenseValid As Boolean = False
    Public DBData_CheckSum As String = ""
    Public Proxy_Modus As Integer = 1
    Public Proxy_Port As Integer = 0
    Public Proxy_URL As String = ""
    Public Proxy_Benutzer As String = ""
    Public Proxy_Password As String = ""
End Class
End Namespace
