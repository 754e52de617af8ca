' Exposes the application's proxy configuration to COM clients as a thin pass-through. Every
' property reads and writes _App.Proxy directly, so this object keeps no proxy values of its own,
' and Store hands persistence to that same object. The clsApplication given to the constructor, or
' assigned later through Application, must not be Nothing before any proxy member is used, because
' none of them checks it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

<ComClass(clsProxySettings.ClassId, clsProxySettings.InterfaceId, clsProxySettings.EventsId)> Public Class clsProxySettings

#Region "class guids"
    ''' <summary>
    ''' These three GUIDs feed the ComClass attribute and fix the COM identity of the class, its
    ''' interface and its event interface, so changing one makes this a different type to existing
    ''' COM clients.
    ''' </summary>
    Public Const ClassId As String = "4C94E775-C5B3-4EF2-BC10-BEEFDC9838FA"
    Public Const InterfaceId As String = "3C838A5A-ED24-4C47-B734-1BF9BF6AFF51"
    Public Const EventsId As String = "4F4B8A0B-2EF2-4E5D-AB37-B43E4490BA1B"
#End Region

#Region "Private Properties"
    Private _App As clsApplication
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Hands out the object held by _App.Proxy.Proxy, so changes made through it act on the
    ''' application's own state.
    ''' </summary>
    Public ReadOnly Property Proxy() As clsProxyProperties
        Get
            Return _App.Proxy.Proxy
        End Get
    End Property
    Public Property ProxyModus() As Integer
        Get
            Return _App.Proxy.ProxyModus
        End Get
        Set(ByVal value As Integer)
            _App.Proxy.ProxyModus = value
        End Set
    End Property
    Public Property ProxyAdresse() As String
        Get
            Return _App.Proxy.ProxyAdresse
        End Get
        Set(ByVal value As String)
            _App.Proxy.ProxyAdresse = value
        End Set
    End Property
    Public Property ProxyPort() As Integer
        Get
            Return _App.Proxy.ProxyPort
        End Get
        Set(ByVal value As Integer)
            _App.Proxy.ProxyPort = value
        End Set
    End Property
    Public Property ProxyUser() As String
        Get
            Return _App.Proxy.ProxyUser
        End Get
        Set(ByVal value As String)
            _App.Proxy.ProxyUser = value
        End Set
    End Property
    Public Property ProxyPassword() As String
        Get
            Return _App.Proxy.ProxyPassword
        End Get
        Set(ByVal value As String)
            _App.Proxy.ProxyPassword = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns whatever _App.Proxy.Store reports; nothing here catches exceptions, so any failure
    ''' inside it reaches the caller.
    ''' </summary>
    Public Function Store() As Boolean
        Return _App.Proxy.Store
    End Function

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

End Class
