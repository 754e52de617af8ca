''' <summary>
''' User control for editing the proxy settings of the clsApplication passed to its constructor:
''' LoadData copies them from Application.Proxy into the ctlProxySetting child control, and Store
''' writes the edited values back and persists them.
''' </summary>
Public Class ctlProxy


    Public Property Application As clsApplication = Nothing


    Public Sub New(Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    ''' <summary>
    ''' Overwrites whatever is shown in the child control with the current proxy values.
    ''' </summary>
    Public Sub LoadData()
        Me.ctlProxySetting.Modus = Application.Proxy.ProxyModus
        Me.ctlProxySetting.Adresse = Application.Proxy.ProxyAdresse
        Me.ctlProxySetting.Port = Application.Proxy.ProxyPort
        Me.ctlProxySetting.Benutzer = Application.Proxy.ProxyUser
        Me.ctlProxySetting.Passwort = Application.Proxy.ProxyPassword
    End Sub

    Public Sub Store()
        Application.Proxy.ProxyModus = Me.ctlProxySetting.Modus
        Application.Proxy.ProxyAdresse = Me.ctlProxySetting.Adresse
        Application.Proxy.ProxyPort = Me.ctlProxySetting.Port
        Application.Proxy.ProxyUser = Me.ctlProxySetting.Benutzer
        Application.Proxy.ProxyPassword = Me.ctlProxySetting.Passwort

        ' Runs after all five assignments, so the values persisted are the edited ones.
        Application.Proxy.Store()


    End Sub


End Class
