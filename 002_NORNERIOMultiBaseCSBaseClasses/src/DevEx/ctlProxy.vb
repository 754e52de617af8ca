Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.DevEx.Mappings

Namespace DevEx
Public Class ctlProxy
    Inherits ctlOptionsseite

    Public Sub New()
        InitializeComponent()
        ' Einbetten must run after InitializeComponent, because it uses ctlProxySetting and
        ' itemProxy, which are created there.
        Einbetten()
    End Sub

    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Einbetten()
        Me.Application = Application
    End Sub

    Private Sub Einbetten()
        ' Wir setzen dem Steuerelement an dieser Stelle diese Eigenschaft,
        ' da das Layoutelement das Steuerelement bereits anheftet und somit der
        ' Designer die Eigenschaft nicht auszeichnen mag.
        ctlProxySetting.BorderStyle = BorderStyle.None

        ' per Designer ging es nicht: Das Layout-Element braucht keinen Innenrand, und die Höhe
        ' muss fest eingestellt werden.
        itemProxy.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
        ' Custom constraints are needed, otherwise the MinSize and MaxSize set in HoeheAnpassen
        ' have no effect.
        itemProxy.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom

        ' Steuerelement-Höhe beim Einbetten abgleichen.
        HoeheAnpassen()

        ' Damit Sich auch die Höhe des übergeordneten Layout-Elements automatisch anpaßt,
        ' wird ein Ereignishandler geschaffen, der sich um die Anpassung bemüht,
        ' wenn sich die Höhe des Steuerelements ändert.
        AddHandler ctlProxySetting.SizeChanged, New EventHandler(Sub(Sender As Object, e As EventArgs) HoeheAnpassen())
    End Sub

    Private Sub HoeheAnpassen()
        Dim Neu = ctlProxySetting.Height
        ' A height of zero or less is ignored, and an unchanged height skips resetting the
        ' constraints.
        If Neu <= 0 OrElse itemProxy.MaxSize.Height = Neu Then Return

        itemProxy.MinSize = New Size(1, Neu)
        ' A width of 0 leaves the width unrestricted, so only the height is fixed.
        itemProxy.MaxSize = New Size(0, Neu)
    End Sub

    Public Overrides Sub LoadData()
        ' Without App, the control keeps its designer defaults: IESettings, empty texts and port
        ' 0.
        If App Is Nothing Then Return

        ctlProxySetting.Modus = App.Proxy.ProxyModus
        ctlProxySetting.Adresse = App.Proxy.ProxyAdresse
        ctlProxySetting.Port = App.Proxy.ProxyPort
        ctlProxySetting.Benutzer = App.Proxy.ProxyUser
        ctlProxySetting.Passwort = App.Proxy.ProxyPassword
    End Sub

    Public Overrides Sub Store()
        If App Is Nothing Then Return

        App.Proxy.ProxyModus = ctlProxySetting.Modus
        App.Proxy.ProxyAdresse = CType(ctlProxySetting.Adresse, String)
        App.Proxy.ProxyPort = ctlProxySetting.Port
        App.Proxy.ProxyUser = CType(ctlProxySetting.Benutzer, String)
        App.Proxy.ProxyPassword = CType(ctlProxySetting.Passwort, String)

        ' Persist only after all five values have been assigned.
        App.Proxy.Store()
    End Sub

#Region "Overrides für Kapselung durch diese Klasse"
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Proxy-Einstellungen"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons32.Netzwerk
        End Get
    End Property

    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Proxy_Einstellungen
        End Get
    End Property
#End Region

#Region "Synonyme / Suchbegriffe"
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        Dim item = MyBase.Synonyme
        ' The key must match the control name. Add throws if the base dictionary already contains
        ' it.
        item.Add("ctlProxySetting", "Proxy Internet Netzwerk Firewall Adresse Port Benutzer Passwort Zugang Verbindung")
        Return item
    End Function
#End Region

End Class
End Namespace
