''' <summary>
''' Exposes the proxy settings held by the application's Proxy object, reading and writing straight
''' through to it with no local copy, and Store hands saving over to that object. Application must
''' be set before any property is used, since every accessor dereferences it.
''' </summary>
Public Class clsProxySettings

  Public Property Application As clsApplication

  Public ReadOnly Property Proxy As Standard.BaseClasses.clsProxyProperties
    Get
      Return Application.Proxy.Proxy
    End Get
  End Property

  Public Property ProxyModus As Integer
    Get
      Return Application.Proxy.ProxyModus
    End Get
    Set(ByVal value As Integer)
      Application.Proxy.ProxyModus = value
    End Set
  End Property

  Public Property ProxyAdresse As String
    Get
      Return Application.Proxy.ProxyAdresse
    End Get
    Set(ByVal value As String)
      Application.Proxy.ProxyAdresse = value
    End Set
  End Property

  Public Property ProxyPort As Integer
    Get
      Return Application.Proxy.ProxyPort
    End Get
    Set(ByVal value As Integer)
      Application.Proxy.ProxyPort = value
    End Set
  End Property

  Public Property ProxyUser As String
    Get
      Return Application.Proxy.ProxyUser
    End Get
    Set(ByVal value As String)
      Application.Proxy.ProxyUser = value
    End Set
  End Property


  Public Property ProxyPassword As String
    Get
      Return Application.Proxy.ProxyPassword
    End Get
    Set(ByVal value As String)
      Application.Proxy.ProxyPassword = value
    End Set
  End Property

  Public Sub Store()

    Application.Proxy.Store()

  End Sub

  ''' <summary>
  ''' Only keeps the reference; nothing is loaded here, unlike the constructors of the other option
  ''' classes.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)

    Me.Application = Application

  End Sub

End Class
