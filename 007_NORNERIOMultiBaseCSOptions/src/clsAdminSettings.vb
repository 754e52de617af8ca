' Holds per-user startup and connection flags plus the update manager's path, and moves them
' between these properties and the current-user registry through the registry helper of the
' attached application object. Both the constructor and the Application setter call LoadData, so
' attaching an application replaces every property with the stored value, or keeps the current
' value where no entry exists. Store writes seven of the flags back as strings, and on a 64-bit
' system writes the same values a second time under the Wow6432Node path. Errors end in a False
' return, and some also show a message box.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32

<ComClass(clsAdminSettings.ClassId, clsAdminSettings.InterfaceId, clsAdminSettings.EventsId)>
Public Class clsAdminSettings

    ''' <summary>
    ''' Die GUID der Klasse.
    ''' </summary>
    Public Const ClassId As String = "568A65F4-ECED-4B28-AF04-B744CE967414"
    ''' <summary>
    ''' Die GUID des Interfaces.
    ''' </summary>
    Public Const InterfaceId As String = "8474E7CE-16C0-49CD-BBC4-B81B62E26BFF"
    ''' <summary>
    ''' Die GUID der Ereignissenken.
    ''' </summary>
    Public Const EventsId As String = "71434DC8-4802-483C-AE5B-FF469F2B70C6"

    ' Registryeinstellungen auslesen
    Private Const cRegPath As String = "Software\MultiBaseCS"
    ''' <summary>
    ''' Mirror location that only Store writes to, and only on a 64-bit system; LoadData reads the
    ''' flags from cRegPath alone.
    ''' </summary>
    Private Const cRegPathWow6432Node As String = "Software\Wow6432Node\MultiBaseCS"

    ''' <summary>
    ''' Source of registry access and of the message-box title. While it is Nothing, LoadData and
    ''' Store return False without touching the registry, and the properties keep their initial
    ''' values.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Loads right away, so a new instance already reflects the registry, or keeps the defaults of
    ''' False and "" if Application is Nothing.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application

        LoadData()
    End Sub

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            ' Reloading on every assignment drops any property changes made since the last Store,
            ' even if the same application object is assigned again.
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Filled by LoadData from the update manager's own registry key rather than from cRegPath.
    ''' Store never writes it.
    ''' </summary>
    Public Property PathUpdateManager() As String
        Get
            Return _PathUpdateManager
        End Get
        Set(value As String)

            _PathUpdateManager = value
        End Set
    End Property

    Private _IsAllowRepeatedStart As Boolean = False
    Public Property IsAllowRepeatedStart() As Boolean
        Get
            Return _IsAllowRepeatedStart
        End Get
        Set(value As Boolean)

            _IsAllowRepeatedStart = value
        End Set
    End Property

    Private _IsNoAutoCheckUpdate As Boolean = False
    Public Property IsNoAutoCheckUpdate() As Boolean
        Get
            Return _IsNoAutoCheckUpdate
        End Get
        Set(value As Boolean)

            _IsNoAutoCheckUpdate = value
        End Set
    End Property

    Private _IsNoSplashScreen As Boolean = False
    Public Property IsNoSplashScreen() As Boolean
        Get
            Return _IsNoSplashScreen
        End Get
        Set(value As Boolean)

            _IsNoSplashScreen = value
        End Set
    End Property

    Private _IsNoDataBaseConnectionDialog As Boolean = False
    Public Property IsNoDataBaseConnectionDialog() As Boolean
        Get
            Return _IsNoDataBaseConnectionDialog
        End Get
        Set(value As Boolean)

            _IsNoDataBaseConnectionDialog = value
        End Set
    End Property

    Private _IsNoShowServerName As Boolean = False
    Public Property IsNoShowServerName() As Boolean
        Get
            Return _IsNoShowServerName
        End Get
        Set(value As Boolean)

            _IsNoShowServerName = value
        End Set
    End Property

    Private _IsNoShowUserList As Boolean = False
    Public Property IsNoShowUserList() As Boolean
        Get
            Return _IsNoShowUserList
        End Get
        Set(value As Boolean)

            _IsNoShowUserList = value
        End Set
    End Property

    Private _IsNoBrowserConnection As Boolean = False
    Public Property IsNoBrowserConnection() As Boolean
        Get
            Return _IsNoBrowserConnection
        End Get
        Set(value As Boolean)

            _IsNoBrowserConnection = value
        End Set
    End Property

    Private _IsAllowStartOnServerOS As Boolean = False
    ''' <summary>
    ''' No setter, so LoadData writes the backing field directly; the value can change only through
    ''' the registry entry.
    ''' </summary>
    Public ReadOnly Property IsAllowStartOnServerOS() As Boolean
        Get
            Return _IsAllowStartOnServerOS
        End Get
    End Property

    Private _PathUpdateManager As String = ""

    ''' <summary>
    ''' Reads each value with the current property value as the default. A missing entry therefore
    ''' leaves that property unchanged. Returns True only when every read succeeds.
    ''' </summary>
    Private Function LoadData() As Boolean
        Try
            If _App Is Nothing Then Return False

            ' Round trip example: the default False becomes "False" through CStr, and
            ' CBool("False") turns it back into False. A stored text that CBool cannot convert
            ' throws InvalidCastException, which is handled as a SystemException. Properties read
            ' before it keep their new values, and the rest keep their old ones.
            IsAllowRepeatedStart = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "AllowRepeatedStart", CStr(IsAllowRepeatedStart)))
            IsNoAutoCheckUpdate = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoAutoCheckUpdate", CStr(IsNoAutoCheckUpdate)))
            IsNoSplashScreen = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoSplashScreen", CStr(IsNoSplashScreen)))
            IsNoDataBaseConnectionDialog = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoDataBaseConnectionDialog", CStr(IsNoDataBaseConnectionDialog)))
            IsNoShowServerName = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoShowServerName", CStr(IsNoShowServerName)))
            IsNoShowUserList = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoShowUserList", CStr(IsNoShowUserList)))
            IsNoBrowserConnection = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoBrowserConnection", CStr(IsNoBrowserConnection)))
            _IsAllowStartOnServerOS = CBool(_App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "AllowStartOnServerOS", CStr(IsAllowStartOnServerOS)))

            ' The current path is passed as the default, so an absent entry leaves it as it was.
            ' The Wow6432Node key is tried only when this first lookup yields an empty string.
            PathUpdateManager = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, "SOFTWARE\melrevik GmbH\UpdateManager", "Path", PathUpdateManager)
            If PathUpdateManager = "" Then
                PathUpdateManager = _App.NetObjects.Registry.GetSetting(clsRegistry.eRegistryType.cuUser, "SOFTWARE\Wow6432Node\melrevik GmbH\UpdateManager", "Path", PathUpdateManager)
            End If

            Return True
        Catch s As Security.SecurityException
            MsgBox("Sie verfügen nicht über die erforderlichen Berechtigungen, um die gewünschten Einstellungen lesen zu können.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            Return False
        Catch ex As SystemException
            MsgBox("Beim Laden der Einstellungen ist ein Fehler aufgetreten.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the seven editable flags as "True"/"False" text. It returns True only when every
    ''' write succeeds; a failure partway leaves the earlier writes in place.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False

            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "AllowRepeatedStart", CStr(IsAllowRepeatedStart))
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoAutoCheckUpdate", CStr(IsNoAutoCheckUpdate))
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoSplashScreen", CStr(IsNoSplashScreen))
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoDataBaseConnectionDialog", CStr(IsNoDataBaseConnectionDialog))
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoShowServerName", CStr(IsNoShowServerName))
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoShowUserList", CStr(IsNoShowUserList))
            _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPath, "NoBrowserConnection", CStr(IsNoBrowserConnection))

            ' The second block repeats the same seven values under the Wow6432Node path, so both
            ' locations hold identical data.
            If Environment.Is64BitOperatingSystem Then
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "AllowRepeatedStart", CStr(IsAllowRepeatedStart))
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "NoAutoCheckUpdate", CStr(IsNoAutoCheckUpdate))
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "NoSplashScreen", CStr(IsNoSplashScreen))
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "NoDataBaseConnectionDialog", CStr(IsNoDataBaseConnectionDialog))
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "NoShowServerName", CStr(IsNoShowServerName))
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "NoShowUserList", CStr(IsNoShowUserList))
                _App.NetObjects.Registry.SaveSetting(clsRegistry.eRegistryType.cuUser, cRegPathWow6432Node, "NoBrowserConnection", CStr(IsNoBrowserConnection))
            End If

            Return True
        Catch s As Security.SecurityException
            MsgBox("Sie verfügen nicht über die erforderlichen Berechtigungen, um die Einstellungen speichern zu können.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            Return False
        Catch a As IO.IOException
            MsgBox("Die Einstellungen konnten nicht gespeichert werden.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            Return False
        Catch ex As SystemException
            MsgBox("Beim Speichern der Einstellungen ist ein Fehler aufgetreten.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
