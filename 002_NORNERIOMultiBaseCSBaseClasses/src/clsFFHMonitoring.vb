''' <summary>
''' Caches two lazily built clsFFHMonitoringOrte site sets for the current application, species ID
''' and mode: FFHUGs_Art builds its set with the flag True, and FFHUGs_All with False. The
''' constructor and every property setter, including Jahr, call ClearObjects, so the next read
''' rebuilds the sets from the current settings. Each getter also discards the caches when its
''' cached set was built for a different database path than the application now uses.
''' </summary>
Public Class clsFFHMonitoring

#Region " IMPLEMENTATION "

#Region "Variablen"
  Private _App As clsApplication = Nothing
  Private _ID_Art As Integer = Nothing
  Private _Jahr As Integer = Nothing
  Private _Mode As clsEnums.eFFHMode = Nothing

  Private _FFHUGsArt As clsFFHMonitoringOrte = Nothing
  Private _FFHUGsAll As clsFFHMonitoringOrte = Nothing
#End Region

#Region "Properties"
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      ClearObjects()
    End Set
  End Property

  Public Property Mode As clsEnums.eFFHMode
    Get
      Return _Mode
    End Get
    Set(value As clsEnums.eFFHMode)
      _Mode = value
      ClearObjects()
    End Set
  End Property

  Public Property ID_Art As Integer
    Get
      Return _ID_Art
    End Get
    Set(value As Integer)
      _ID_Art = value
      ClearObjects()
    End Set
  End Property

  Public Property Jahr As Integer
    Get
      Return _Jahr
    End Get
    Set(value As Integer)
      _Jahr = value
      ClearObjects()
    End Set
  End Property

  Public ReadOnly Property FFHUGs_Art As clsFFHMonitoringOrte
    Get
      If _FFHUGsArt IsNot Nothing Then
        ' A path mismatch means the set came from another database, so both caches are dropped and
        ' the line below rebuilds this one.
        If _FFHUGsArt.Application.Database.DataBasePath <> _App.Database.DataBasePath Then ClearObjects()
      End If
      If _FFHUGsArt Is Nothing Then _FFHUGsArt = New clsFFHMonitoringOrte(_App, _ID_Art, _Mode, True)
      Return _FFHUGsArt
    End Get
  End Property
  Public ReadOnly Property FFHUGs_All As clsFFHMonitoringOrte
    Get
      If _FFHUGsAll IsNot Nothing Then
        If _FFHUGsAll.Application.Database.DataBasePath <> _App.Database.DataBasePath Then ClearObjects()
      End If
      If _FFHUGsAll Is Nothing Then _FFHUGsAll = New clsFFHMonitoringOrte(_App, _ID_Art, _Mode, False)
      Return _FFHUGsAll
    End Get
  End Property

#End Region

#End Region

#Region " IMPLEMENTATION AREA = PUBLIC FUNCTIONS AND SUBS "

#Region " CONSTRUCTOR "

  Public Sub New(ByVal Application As clsApplication, ByVal ID_Art As Integer, ByVal Mode As clsEnums.eFFHMode)
    _App = Application
    _ID_Art = ID_Art
    _Mode = Mode
    _Jahr = Nothing
    ClearObjects()
  End Sub

#End Region

#End Region

#Region " IMPLEMENTATION AREA = PRIVATE FUNCTIONS AND SUBS "

  ''' <summary>
  ''' Sets both caches to Nothing, so the next read of either property builds it again.
  ''' </summary>
  Private Sub ClearObjects()
    _FFHUGsArt = Nothing
    _FFHUGsAll = Nothing
  End Sub

#End Region

End Class
