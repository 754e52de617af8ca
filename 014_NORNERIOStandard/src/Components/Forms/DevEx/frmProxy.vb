' Provides a proxy configuration dialog with the Gears icon, exposing address, user, password,
' mode, port and a combined clsProxyProperties object. Each property forwards its get and set
' straight to the ProxySettings member, so the values live there and the form keeps no copy of its
' own.
Namespace Components.Forms.DevEx
Public Class frmProxy


    Public Property Proxy_Adresse() As String
        Get
            Return ProxySettings.Adresse
        End Get
        Set(ByVal value As String)
            ProxySettings.Adresse = value
        End Set
    End Property

    Public Property Proxy_Benutzer() As String
        Get
            Return ProxySettings.Benutzer
        End Get
        Set(ByVal value As String)
            ProxySettings.Benutzer = value
        End Set
    End Property

    Public Property Proxy_Passwort() As String
        Get
            Return ProxySettings.Passwort
        End Get
        Set(ByVal value As String)
            ProxySettings.Passwort = value
        End Set
    End Property

    Public Property Proxy_Modus() As Integer
        Get
            Return ProxySettings.Modus
        End Get
        Set(ByVal value As Integer)
            ProxySettings.Modus = value
        End Set
    End Property

    Public Property Proxy_Port() As Integer
        Get
            Return ProxySettings.Port
        End Get
        Set(ByVal value As Integer)
            ProxySettings.Port = value
        End Set
    End Property

    ''' <summary>
    ''' Gives access to all settings as one object, alongside the individual fields that also go
    ''' through ProxySettings.
    ''' </summary>
    Public Property Proxy() As NORNERIO.Standard.BaseClasses.clsProxyProperties
        Get
            Return ProxySettings.Proxy
        End Get
        Set(ByVal value As NORNERIO.Standard.BaseClasses.clsProxyProperties)
            ProxySettings.Proxy = value
        End Set
    End Property


    Public Sub New()
        ' Any exception from control setup or icon loading is shown to the user and swallowed, so
        ' construction still returns a form, possibly without its icon.
        Try
            Me.InitializeComponent()
#Region "Icon festlegen"
            Dim R As New NORNERIO.Standard.RessourcenFiles.clsRessourcen
            Me.Icon = R.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.Gears)
#End Region
        Catch ex As Exception
            MessageBox.Show(String.Format("Fehler beim Initialisieren des Proxy-Dialogs: {0}", ex.Message), "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
End Namespace
