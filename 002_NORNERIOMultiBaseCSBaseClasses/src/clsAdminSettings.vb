' Gathers administrator restrictions for the application into fixed Boolean flags and exposes them
' through read-only properties. Loading happens in LoadData, which runs from the constructor and
' again each time Application is set. LoadData reads _App.Version.INIFileData first and then lets
' the registry under HKEY_LOCAL_MACHINE set the seven IsNo flags, while the thirteen ExcludeModul
' flags come from the INI data alone. Flags are never cleared before a load, and until an
' application is given they all stay False.
Imports NORNERIO.Standard.BaseClasses
''' <summary>
''' Administrator restrictions, taken from the INI data held by the application version and the 022 AdminConfig flags in the registry. Every value
''' is read-only here and nothing is written back, so these can only be changed in those sources.
''' </summary>
Public Class clsAdminSettings
  ''' <summary>
  ''' Assigned by the constructor and by the Application setter, each of which then calls LoadData.
  ''' While it is Nothing, LoadData returns before touching any flag.
  ''' </summary>
  Private _App As clsApplication

  ''' <summary>
  ''' The seven IsNo flags are the only ones the registry can change. LoadData sets each from the
  ''' INI data first and then from the registry, so the registry value decides.
  ''' </summary>
  Private _IsNoAutoCheckUpdate As Boolean = False
  Private _IsNoSplashScreen As Boolean = False
  Private _IsNoDataBaseConnectionDialog As Boolean = False
  Private _IsNoShowServerName As Boolean = False
  Private _IsNoShowUserList As Boolean = False
  Private _IsNoBrowserConnection As Boolean = False
  Private _IsNoLastDataBaseList As Boolean = False

  ''' <summary>
  ''' These have no initialiser, so they start as False, like the IsNo flags above.
  ''' </summary>
  Private _ExcludeModul_Explorer As Boolean
  ''' <summary>
  ''' Unlike the IsNo flags, these have no registry counterpart, so only the Admin_ExcludeModul
  ''' entries of the INI data can set them.
  ''' </summary>
  Private _ExcludeModul_RaeumlicheEinheiten As Boolean
  Private _ExcludeModul_BilderUndDokumente As Boolean
  Private _ExcludeModul_Korrekturliste As Boolean
  Private _ExcludeModul_BatBase As Boolean
  Private _ExcludeModul_Karte As Boolean
  Private _ExcludeModul_Kartenexport As Boolean
  Private _ExcludeModul_Etikettendruck As Boolean
  Private _ExcludeModul_Erweiterungen As Boolean
  Private _ExcludeModul_Fischkataster As Boolean
  Private _ExcludeModul_MonitoringWolf As Boolean
  Private _ExcludeModul_FFHMonitoring As Boolean
  Private _ExcludeModul_Referenzlistenpflege As Boolean

#Region " Zugriff auf die Parameter"
  ''' <summary>
  ''' Setting a new application re-reads the INI data. Only numeric entries overwrite, so a flag
  ''' already True stays True when the new data leaves that entry empty or non-numeric.
  ''' </summary>
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal Value As clsApplication)
      ' Assigning Nothing keeps the current flags rather than clearing them, because LoadData
      ' exits at once.
      _App = Value
      Call LoadData()
    End Set
  End Property


  ''' <summary>
  ''' Each ExcludeModul property returns its field as the last LoadData left it. Reading does not
  ''' reload, so a change in the INI data shows only after Application is set again.
  ''' </summary>
  Public ReadOnly Property ExcludeModul_Explorer() As Boolean
    Get
      Return _ExcludeModul_Explorer
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_RaeumlicheEinheiten() As Boolean
    Get
      Return _ExcludeModul_RaeumlicheEinheiten
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_BilderUndDokumente() As Boolean
    Get
      Return _ExcludeModul_BilderUndDokumente
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Korrekturliste() As Boolean
    Get
      Return _ExcludeModul_Korrekturliste
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_BatBase() As Boolean
    Get
      Return _ExcludeModul_BatBase
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Karte() As Boolean
    Get
      Return _ExcludeModul_Karte
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Kartenexport() As Boolean
    Get
      Return _ExcludeModul_Kartenexport
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Etikettendruck() As Boolean
    Get
      Return _ExcludeModul_Etikettendruck
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Erweiterungen() As Boolean
    Get
      Return _ExcludeModul_Erweiterungen
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Fischkataster() As Boolean
    Get
      Return _ExcludeModul_Fischkataster
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_MonitoringWolf() As Boolean
    Get
      Return _ExcludeModul_MonitoringWolf
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_FFHMonitoring() As Boolean
    Get
      Return _ExcludeModul_FFHMonitoring
    End Get
  End Property
  Public ReadOnly Property ExcludeModul_Referenzlistenpflege() As Boolean
    Get
      Return _ExcludeModul_Referenzlistenpflege
    End Get
  End Property

  ''' <summary>
  ''' These IsNo properties report the value after the registry step, so they can differ from the
  ''' INI entry of the same name.
  ''' </summary>
  Public ReadOnly Property IsNoAutoCheckUpdate() As Boolean
    Get
      Return _IsNoAutoCheckUpdate
    End Get
  End Property
  Public ReadOnly Property IsNoLastDataBaseList() As Boolean
    Get
      Return _IsNoLastDataBaseList
    End Get
  End Property
  Public ReadOnly Property IsNoSplashScreen() As Boolean
    Get
      Return _IsNoSplashScreen
    End Get
  End Property
  Public ReadOnly Property IsNoDataBaseConnectionDialog() As Boolean
    Get
      Return _IsNoDataBaseConnectionDialog
    End Get
  End Property
  Public ReadOnly Property IsNoShowServerName() As Boolean
    Get
      Return _IsNoShowServerName
    End Get
  End Property

  Public ReadOnly Property IsNoShowUserList() As Boolean
    Get
      Return _IsNoShowUserList
    End Get
  End Property
  Public ReadOnly Property IsNoBrowserConnection() As Boolean
    Get
      Return _IsNoBrowserConnection
    End Get
  End Property

  ''' <summary>
  ''' Each entry counts only when IsNumeric accepts it. Empty or textual entries leave the flag at
  ''' its current value, which is False unless an earlier load set it. A numeric value converts to
  ''' Boolean: "0" gives False, and any non-zero value, for example "1" or "-1", gives True.
  ''' </summary>
  Private Sub LoadData()
    ' Every read below goes through _App, so this guard is what lets the constructor and the
    ' setter accept Nothing.
    If _App Is Nothing Then Exit Sub

    ' Example: Admin_NoSplashScreen = "1" passes IsNumeric and makes _IsNoSplashScreen True for
    ' now. The registry step below can still change it.
    If IsNumeric(_App.Version.INIFileData.Admin_NoAutoCheckUpdate) Then _IsNoAutoCheckUpdate = _App.Version.INIFileData.Admin_NoAutoCheckUpdate
    If IsNumeric(_App.Version.INIFileData.Admin_NoSplashScreen) Then _IsNoSplashScreen = _App.Version.INIFileData.Admin_NoSplashScreen
    If IsNumeric(_App.Version.INIFileData.Admin_NoDataBaseConnectionDialog) Then _IsNoDataBaseConnectionDialog = _App.Version.INIFileData.Admin_NoDataBaseConnectionDialog
    If IsNumeric(_App.Version.INIFileData.Admin_NoShowServerName) Then _IsNoShowServerName = _App.Version.INIFileData.Admin_NoShowServerName
    If IsNumeric(_App.Version.INIFileData.Admin_NoShowUserList) Then _IsNoShowUserList = _App.Version.INIFileData.Admin_NoShowUserList
    If IsNumeric(_App.Version.INIFileData.Admin_NoBrowserConnection) Then _IsNoBrowserConnection = _App.Version.INIFileData.Admin_NoBrowserConnection
    If IsNumeric(_App.Version.INIFileData.Admin_NoLastDataBaseList) Then _IsNoLastDataBaseList = _App.Version.INIFileData.Admin_NoLastDataBaseList
    ' The flags 022 AdminConfig saves in HKLM Software\MultiBaseCS ("True"/"False") count over the INI entries.
    Dim oReg As New clsRegistry
    ' The current flag is passed as the last argument of GetSetting, as "True" or "False" via
    ' CStr, and CBool turns the returned text back into a Boolean. Continuing the example: INI "1"
    ' makes that argument "True", and a stored "False" then turns the flag off again. CBool also
    ' accepts numeric text such as "0", but other text raises InvalidCastException, which is not
    ' caught here and reaches the constructor or the Application setter.
    _IsNoAutoCheckUpdate = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoAutoCheckUpdate", CStr(_IsNoAutoCheckUpdate)))
    _IsNoSplashScreen = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoSplashScreen", CStr(_IsNoSplashScreen)))
    _IsNoDataBaseConnectionDialog = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoDataBaseConnectionDialog", CStr(_IsNoDataBaseConnectionDialog)))
    _IsNoShowServerName = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoShowServerName", CStr(_IsNoShowServerName)))
    _IsNoShowUserList = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoShowUserList", CStr(_IsNoShowUserList)))
    _IsNoBrowserConnection = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoBrowserConnection", CStr(_IsNoBrowserConnection)))
    _IsNoLastDataBaseList = CBool(oReg.GetSetting(clsRegistry.eRegistryType.HKEY_LOCAL_MACHINE, "Software\MultiBaseCS", "NoLastDataBaseList", CStr(_IsNoLastDataBaseList)))

    ' Same INI rule as for the IsNo flags above. The order here has no effect, since each
    ' assignment touches only its own field.
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_BatBase) Then _ExcludeModul_BatBase = _App.Version.INIFileData.Admin_ExcludeModul_BatBase
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_BilderUndDokumente) Then _ExcludeModul_BilderUndDokumente = _App.Version.INIFileData.Admin_ExcludeModul_BilderUndDokumente
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Erweiterungen) Then _ExcludeModul_Erweiterungen = _App.Version.INIFileData.Admin_ExcludeModul_Erweiterungen
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Etikettendruck) Then _ExcludeModul_Etikettendruck = _App.Version.INIFileData.Admin_ExcludeModul_Etikettendruck
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Explorer) Then _ExcludeModul_Explorer = _App.Version.INIFileData.Admin_ExcludeModul_Explorer
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_FFHMonitoring) Then _ExcludeModul_FFHMonitoring = _App.Version.INIFileData.Admin_ExcludeModul_FFHMonitoring
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Fischkataster) Then _ExcludeModul_Fischkataster = _App.Version.INIFileData.Admin_ExcludeModul_Fischkataster
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Karte) Then _ExcludeModul_Karte = _App.Version.INIFileData.Admin_ExcludeModul_Karte
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Kartenexport) Then _ExcludeModul_Kartenexport = _App.Version.INIFileData.Admin_ExcludeModul_Kartenexport
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Korrekturliste) Then _ExcludeModul_Korrekturliste = _App.Version.INIFileData.Admin_ExcludeModul_Korrekturliste
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_MonitoringWolf) Then _ExcludeModul_MonitoringWolf = _App.Version.INIFileData.Admin_ExcludeModul_MonitoringWolf
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_RaeumlicheEinheiten) Then _ExcludeModul_RaeumlicheEinheiten = _App.Version.INIFileData.Admin_ExcludeModul_RaeumlicheEinheiten
    If IsNumeric(_App.Version.INIFileData.Admin_ExcludeModul_Referenzlistenpflege) Then _ExcludeModul_Referenzlistenpflege = _App.Version.INIFileData.Admin_ExcludeModul_Referenzlistenpflege

  End Sub
#End Region ' Zugriff auf die Parameter


#Region "Constructor"
  ''' <summary>
  ''' If the argument is Nothing, LoadData returns at once and every restriction stays False.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    MyBase.New()
    ' The field is set directly rather than through the Application property, so LoadData is
    ' called explicitly on the next line. The effect matches assigning the property.
    _App = Application
    Call LoadData()
  End Sub
#End Region 'Constructor

End Class
