' A proxy settings dialog. Each public property passes reads and writes straight through to
' ProxySettings, so the form keeps no copy of its own. The footer's OK and Cancel buttons set
' DialogResult and close the form, so a caller can tell which was chosen and then read the
' properties.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls

Imports NORNERIO.Standard.RessourcenFiles


Namespace Components.Forms
Public Class frmProxy

    Public Property Proxy_Adresse() As String
        Get
            Return ProxySettings.Adresse
        End Get
        Set(value As String)
            ProxySettings.Adresse = value
        End Set
    End Property
    Public Property Proxy_Benutzer() As String
        Get
            Return ProxySettings.Benutzer
        End Get
        Set(value As String)
            ProxySettings.Benutzer = value
        End Set
    End Property
    Public Property Proxy_Passwort() As String
        Get
            Return ProxySettings.Passwort
        End Get
        Set(value As String)
            ProxySettings.Passwort = value
        End Set
    End Property
    Public Property Proxy_Modus() As Integer
        Get
            Return ProxySettings.Modus
        End Get
        Set(value As Integer)
            ProxySettings.Modus = value
        End Set
    End Property
    Public Property Proxy_Port() As Integer
        Get
            Return ProxySettings.Port
        End Get
        Set(value As Integer)
            ProxySettings.Port = value
        End Set
    End Property
    ''' <summary>
    ''' Proxy exposes the clsProxyProperties object itself, alongside the single-value properties
    ''' above.
    ''' </summary>
    Public Property Proxy() As clsProxyProperties
        Get
            Return ProxySettings.Proxy
        End Get
        Set(value As clsProxyProperties)
            ProxySettings.Proxy = value
        End Set
    End Property


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' Verwendeter Recource
        Dim r As New clsRessourcen

        ' The window icon is the 16-pixel gear icon taken from the shared resource class.
        Icon = r.GetIcon(eIcons16.Gear)

    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        ' DialogResult is set before Close so that the caller sees OK once the form has closed.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        ' Cancel is reported the same way.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
