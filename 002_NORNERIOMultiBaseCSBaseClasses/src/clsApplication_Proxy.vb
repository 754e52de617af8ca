' Holds the application's proxy settings, starting from the INI defaults in the version data and
' overriding them with values saved in the registry under the ProxySettings section of the
' application title. LoadData runs on construction and again whenever Application is assigned.
' SetProxy and the property setters change values only in memory, and Store writes them back and
' then raises ProxyChanged.
Imports NORNERIO.Standard.BaseClasses

Public Class clsApplication_Proxy
    Public Event ProxyChanged()


    Public Property ProxyModus As Integer = 2

    Public Property ProxyAdresse As String = ""

    Public Property ProxyPort As Integer = 0

    Public Property ProxyUser As String = ""

    Public Property ProxyPassword As String = ""

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            LoadData()
        End Set
    End Property

    Private _App As clsApplication
    Private Const cSection As String = "ProxySettings"

    ''' <summary>
    ''' A new clsProxyProperties is built on each read, so changing the returned object does not
    ''' alter these settings; pass it to SetProxy instead.
    ''' </summary>
    Public ReadOnly Property Proxy As clsProxyProperties
        Get
            Dim oRet As New clsProxyProperties

            With oRet
                .Password = ProxyPassword
                .Port = ProxyPort
                .ProxyType = ProxyModus
                .URL = ProxyAdresse
                .UserName = ProxyUser
            End With

            Return oRet

        End Get
    End Property

    Public Sub New(Application As clsApplication)
        _App = Application
        LoadData()
    End Sub

    ''' <summary>
    ''' Copies the values into memory only; nothing is persisted or announced until Store is called.
    ''' </summary>
    Public Sub SetProxy(Proxy As clsProxyProperties)
        ProxyModus = Proxy.ProxyType
        ProxyPort = Proxy.Port
        ProxyPassword = Proxy.Password
        ProxyAdresse = Proxy.URL
        ProxyUser = Proxy.UserName
    End Sub

    Public Sub LoadData()
        'Zuerst den Standard aus der INI laden 
        SetProxyFromINI()
        'Jetzt die Werte aus der Registry laden
        Dim sValue As String

        With _App.NetObjects.Registry
            'Proxy Modus
            sValue = .Get34uAppSetting(_App.Version.AppTitle, cSection, "ProxyModus", "")
            ' The mode is applied only when it passes IsNumber and is greater than zero, so "3"
            ' sets mode 3, while an empty, zero or negative entry keeps the INI value.
            If clsGlobalFunctions.IsNumber(sValue) = True Then
                If CInt(sValue) > 0 Then ProxyModus = CInt(sValue)
            End If

            'Proxy Adresse
            sValue = Standard.Components.clsGlobalFunctions.FromBase64(.Get34uAppSetting(_App.Version.AppTitle, cSection, "ProxyAdresse", ""))
            ' All entries other than the mode are saved through ToBase64 and read back through
            ' FromBase64, and a text entry replaces the INI value only when it is not blank after
            ' trimming.
            If sValue.Trim <> "" Then ProxyAdresse = sValue

            'Proxy Port
            sValue = Standard.Components.clsGlobalFunctions.FromBase64(.Get34uAppSetting(_App.Version.AppTitle, cSection, "ProxyPort", ""))
            If clsGlobalFunctions.IsNumber(sValue) = True Then
                If CInt(sValue) > 0 Then ProxyPort = CInt(sValue)
            End If

            'User
            sValue = Standard.Components.clsGlobalFunctions.FromBase64(.Get34uAppSetting(_App.Version.AppTitle, cSection, "ProxyUser", ""))
            If sValue.Trim <> "" Then ProxyUser = sValue

            'Passwort
            sValue = Standard.Components.clsGlobalFunctions.FromBase64(.Get34uAppSetting(_App.Version.AppTitle, cSection, "ProxyPassword", ""))
            If sValue.Trim <> "" Then ProxyPassword = sValue
        End With

    End Sub

    Public Sub Store()
        ' Without an application there is no registry to write to, so nothing is saved and no
        ' event is raised.
        If _App Is Nothing Then Exit Sub
        With _App.NetObjects.Registry
            .Save34uAppSetting(_App.Version.AppTitle, cSection, "ProxyModus", CStr(ProxyModus))
            .Save34uAppSetting(_App.Version.AppTitle, cSection, "ProxyAdresse", Standard.Components.clsGlobalFunctions.ToBase64(ProxyAdresse.Trim))
            .Save34uAppSetting(_App.Version.AppTitle, cSection, "ProxyPort", Standard.Components.clsGlobalFunctions.ToBase64(CStr(ProxyPort)))
            .Save34uAppSetting(_App.Version.AppTitle, cSection, "ProxyUser", Standard.Components.clsGlobalFunctions.ToBase64(ProxyUser.Trim))
            .Save34uAppSetting(_App.Version.AppTitle, cSection, "ProxyPassword", Standard.Components.clsGlobalFunctions.ToBase64(ProxyPassword.Trim))
        End With

        ' The event is raised only after all five values are written, so handlers that reload see
        ' the complete set.
        RaiseEvent ProxyChanged()
    End Sub

    Private Sub SetProxyFromINI()
        ' With no application, the defaults given on the property declarations stay in place.
        If _App Is Nothing Then Exit Sub

        Dim RInit As clsApplication_Version.udtIniData

        With _App
            RInit = .Version.INIFileData

            ProxyModus = RInit.ProxyModus
            ProxyAdresse = RInit.ProxyURL
            ProxyPort = RInit.ProxyPort
            ProxyUser = RInit.ProxyUsername
            ProxyPassword = RInit.ProxyPassword
        End With
    End Sub
End Class
