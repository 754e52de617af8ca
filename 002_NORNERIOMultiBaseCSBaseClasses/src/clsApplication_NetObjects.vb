' Serves as a lazily filled registry of service objects for one application. Each property creates
' its object on first read, mostly passing the application in, and returns the same instance
' afterwards. Query, Referenz and RESTFunctions also copy current connection, transaction, timeout
' or proxy values onto the cached instance on every read. Reset drops a subset of the instances so
' they are rebuilt on the next access, and setting Application calls it. Progress events from the
' lock and editable item objects are relayed outward, and the remaining methods assemble WMS and
' WMTS provider lists and create points from the shared geometry factory.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components
Imports NetTopologySuite

Public Class clsApplication_NetObjects
  ''' <summary>
  ''' The lazily built objects are created from or configured with this application's database,
  ''' system, proxy and map settings. Replacing it through the Application setter triggers Reset.
  ''' </summary>
  Private _App As clsApplication
  Private WithEvents _Acc As clsAccess = Nothing
  Private WithEvents _Referenz As clsReferenz = Nothing
  ''' <summary>
  ''' Declared WithEvents so the Handles clauses at the end of the class follow whichever instance
  ''' the field currently holds, including one recreated after Reset.
  ''' </summary>
  Private WithEvents _LockItems As clsLockItems = Nothing
  Private WithEvents _EditableItems As clsEditableItems = Nothing
  Private _Proj As clsProjection = Nothing
  Private _CoordSys As clsCoordinateSystem = Nothing
  Private _CoordSystems As clsCoordinateSystems = Nothing
  Private _Fundpunkt As clsFundpunkt = Nothing
  Private _Reg As clsRegistry = Nothing
  Private _Bundesland As clsBundesland = Nothing
  Private _GISFunctions As NORNERIO.Standard.GIS.clsFunctions = Nothing
  Private _ComboBoxDatasets As clsComboBoxDatasets = Nothing
  Private _Arten As clsArten = Nothing
  Private _MemoryData As clsMemoryData = Nothing
  Private _ResFiles As clsRessourcen = Nothing
  Private _ArtDatas As clsArtDatas = Nothing
  Private _OrtDatas As clsOrtDatas = Nothing
  Private _Functions As clsFunctions = Nothing
  Private _RESTFunc As clsREST_Functions = Nothing
  Private _Query As clsDBQuery = Nothing
  Private _ListOfItems As clsListOfItems = Nothing
  Private _BirdBaseZentralen As clsBirdBaseZentralen = Nothing
  Private _Controls As clsControls = Nothing
  Private _DatenLog As clsDatenLog = Nothing
  Private _UserLog As clsUserLog = Nothing
  Private _BirdBaseMapping As clsBirdBaseReferenceMapping = Nothing
  Private _Factory As clsGeometryFactory = Nothing
  Private _FilesWeb As clsFilesWeb = Nothing
  Private _InvalidRefListItems As clsInvalidRefListItems = Nothing
  Private _DescriptionRefListItems As clsDescriptionRefListItems = Nothing
  Private _MultiBaseCSAPI As clsMultiBaseCSAPI = Nothing

  ''' <summary>
  ''' Re-raises progress steps from LockItems and EditableItems, tagged with eProgressStepType so a
  ''' listener can tell the two sources apart.
  ''' </summary>
  Public Shadows Event PerformProgressStep(Type As eProgressStepType)
  ''' <summary>
  ''' Forwarded only from EditableItems; no handler here relays SetProgressData from LockItems.
  ''' </summary>
  Public Shadows Event SetProgressData(InfoText As String, MaxValue As Integer)
  Public Enum eProgressStepType
    LockItems = 1
    EditableItems = 2
  End Enum

  ''' <summary>
  ''' Builds the geometry factory wrapper on first use and returns its inner NetTopologySuite
  ''' factory. Both CreatePoint overloads go through here.
  ''' </summary>
  Public ReadOnly Property Factory() As NetTopologySuite.Geometries.GeometryFactory
    Get
      If _Factory Is Nothing Then _Factory = New clsGeometryFactory
      Return _Factory.Factory
    End Get
  End Property

  Public ReadOnly Property InvalidRefListItems As clsInvalidRefListItems
    Get
      If _InvalidRefListItems Is Nothing Then _InvalidRefListItems = New clsInvalidRefListItems(_App)
      Return _InvalidRefListItems
    End Get
  End Property

  Public ReadOnly Property DescriptionRefListItems As clsDescriptionRefListItems
    Get
      If _DescriptionRefListItems Is Nothing Then _DescriptionRefListItems = New clsDescriptionRefListItems(_App)
      Return _DescriptionRefListItems
    End Get
  End Property

  Public ReadOnly Property FilesWeb() As clsFilesWeb
    Get
      If _FilesWeb Is Nothing Then _FilesWeb = New clsFilesWeb(_App)
      Return _FilesWeb
    End Get
  End Property

  Public ReadOnly Property UserLog() As clsUserLog
    Get
      If _UserLog Is Nothing Then _UserLog = New clsUserLog(_App)
      Return _UserLog
    End Get
  End Property

  Public ReadOnly Property DatenLog() As clsDatenLog
    Get
      If _DatenLog Is Nothing Then _DatenLog = New clsDatenLog(_App)
      Return _DatenLog
    End Get
  End Property

  Public ReadOnly Property BirdBaseMapping() As clsBirdBaseReferenceMapping
    Get
      If _BirdBaseMapping Is Nothing Then _BirdBaseMapping = New clsBirdBaseReferenceMapping(_App)
      Return _BirdBaseMapping
    End Get
  End Property

  Public ReadOnly Property BirdBaseZentralen As clsBirdBaseZentralen
    Get
      If _BirdBaseZentralen Is Nothing Then _BirdBaseZentralen = New clsBirdBaseZentralen(_App)
      Return _BirdBaseZentralen
    End Get
  End Property

  Public ReadOnly Property MultiBaseCSAPI As clsMultiBaseCSAPI
    Get
      If _MultiBaseCSAPI Is Nothing Then _MultiBaseCSAPI = New clsMultiBaseCSAPI(_App)
      Return _MultiBaseCSAPI
    End Get
  End Property

  Public ReadOnly Property Query() As clsDBQuery
    Get
      ' Connection and transaction reach the constructor only on creation. Every later read
      ' overwrites Transaction and CommandTimeOut with the database's current values, so a
      ' transaction started after the first read is picked up. The connection, however, stays the
      ' one from creation until Reset clears the instance.
      If _Query Is Nothing Then _Query = New clsDBQuery(_App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
      With _Query
        .Transaction = _App.Database.OLEDBTransaction
        .CommandTimeOut = _App.Database.CommandTimeOut
      End With
      Return _Query
    End Get
  End Property

  Public ReadOnly Property RESTFunctions() As clsREST_Functions
    Get
      If _RESTFunc Is Nothing Then _RESTFunc = New clsREST_Functions(Application)
      ' The proxy is reapplied on every read, so a proxy change reaches the cached instance
      ' without recreating it.
      _RESTFunc.Proxy = Application.Proxy.Proxy.Proxy
      Return _RESTFunc
    End Get
  End Property

  Public ReadOnly Property Functions() As clsFunctions
    Get
      If _Functions Is Nothing Then _Functions = New clsFunctions With {.App = _App}
      Return _Functions
    End Get
  End Property

  Public ReadOnly Property Referenz() As clsReferenz
    Get
      ' Connection, main window, timeout and proxy are all reassigned on every read, so the cached
      ' instance reflects the application state at the time of the read. Reset does not clear this
      ' instance.
      If _Referenz Is Nothing Then _Referenz = New clsReferenz(Application)
      With _Referenz
        .Connection = _App.Database.OLEDBConnection
        .MainWindow = _App.System.MainWindow
        .CommandTimeOut = _App.Database.CommandTimeOut
        .Proxy = _App.Proxy.Proxy.Proxy
      End With
      Return _Referenz
    End Get
  End Property

  Public ReadOnly Property ListOfItems() As clsListOfItems
    Get
      If _ListOfItems Is Nothing Then _ListOfItems = New clsListOfItems
      Return _ListOfItems
    End Get
  End Property

  Public ReadOnly Property ArtData() As clsArtDatas
    Get
      If _ArtDatas Is Nothing Then _ArtDatas = New clsArtDatas(_App)
      Return _ArtDatas
    End Get
  End Property

  Public ReadOnly Property OrtDatas() As clsOrtDatas
    Get
      If _OrtDatas Is Nothing Then _OrtDatas = New clsOrtDatas(_App)
      Return _OrtDatas
    End Get
  End Property

  Public ReadOnly Property MemoryData() As clsMemoryData
    Get
      If _MemoryData Is Nothing Then _MemoryData = New clsMemoryData(_App)
      Return _MemoryData
    End Get
  End Property

  Public ReadOnly Property LockItems() As clsLockItems
    Get
      If _LockItems Is Nothing Then _LockItems = New clsLockItems(_App)
      Return _LockItems
    End Get
  End Property


  Public ReadOnly Property EditableItems() As clsEditableItems
    Get
      If _EditableItems Is Nothing Then _EditableItems = New clsEditableItems(_App)
      Return _EditableItems
    End Get
  End Property

  Public ReadOnly Property ComboBoxDatasets() As clsComboBoxDatasets
    Get
      If _ComboBoxDatasets Is Nothing Then _ComboBoxDatasets = New clsComboBoxDatasets(_App)
      Return _ComboBoxDatasets
    End Get
  End Property

  Public ReadOnly Property Arten() As clsArten
    Get
      If _Arten Is Nothing Then _Arten = New clsArten(_App)
      Return _Arten
    End Get
  End Property

  Public ReadOnly Property RessourcenFiles() As clsRessourcen
    Get
      If _ResFiles Is Nothing Then _ResFiles = New clsRessourcen
      Return _ResFiles
    End Get
  End Property

  Public ReadOnly Property GISFunctions() As NORNERIO.Standard.GIS.clsFunctions
    Get
      If _GISFunctions Is Nothing Then _GISFunctions = New NORNERIO.Standard.GIS.clsFunctions
      Return _GISFunctions
    End Get
  End Property

  Public ReadOnly Property Bundesland() As clsBundesland
    Get
      ' The federal state is fixed to MECKLENBURG_VORPOMMERN when the instance is created, and
      ' Reset does not clear it.
      If _Bundesland Is Nothing Then _Bundesland = New clsBundesland(eBundeslaender.MECKLENBURG_VORPOMMERN)
      Return _Bundesland
    End Get
  End Property

  Public ReadOnly Property Registry() As clsRegistry
    Get
      If _Reg Is Nothing Then _Reg = New clsRegistry
      Return _Reg
    End Get
  End Property

  Public ReadOnly Property Fundpunkt() As clsFundpunkt
    Get
      If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
      Return _Fundpunkt
    End Get
  End Property

  Public ReadOnly Property Controls() As clsControls
    Get
      If _Controls Is Nothing Then _Controls = New clsControls
      Return _Controls
    End Get
  End Property

  Public ReadOnly Property Access() As clsAccess
    Get
      ' AppTitle is set only when the instance is created. Reset discards the instance, so the
      ' next read creates and titles a new one.
      If _Acc Is Nothing Then
        _Acc = New clsAccess
        _Acc.AppTitle = "MultiBaseCS"
      End If
      Return _Acc
    End Get
  End Property

  Public ReadOnly Property Projection() As clsProjection
    Get
      If _Proj Is Nothing Then _Proj = New clsProjection
      Return _Proj
    End Get
  End Property

  Public ReadOnly Property CoordSys() As clsCoordinateSystem
    Get
      If _CoordSys Is Nothing Then _CoordSys = New clsCoordinateSystem
      Return _CoordSys
    End Get
  End Property

  Public ReadOnly Property CoordSystems() As clsCoordinateSystems
    Get
      If _CoordSystems Is Nothing Then _CoordSystems = New clsCoordinateSystems
      Return _CoordSystems
    End Get
  End Property

  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      ' The new application is assigned first and the reset follows, so objects recreated on later
      ' reads are built with the new application.
      _App = value
      Reset()
    End Set
  End Property

  Public Sub New(Application As clsApplication)
    ' Reset runs before _App is assigned. At construction every field is still Nothing, so only
    ' the assignment has an effect.
    Reset()
    _App = Application
  End Sub

  ''' <summary>
  ''' Clears a subset of the cached instances so they are rebuilt on the next read. Objects not
  ''' named here, such as Arten, UserLog, BirdBaseMapping or MultiBaseCSAPI, survive and keep the
  ''' application they were built with.
  ''' </summary>
  Public Sub Reset()
    _ComboBoxDatasets = Nothing
    _Acc = Nothing
    _Fundpunkt = Nothing
    _LockItems = Nothing
    _EditableItems = Nothing
    _MemoryData = Nothing
    _ArtDatas = Nothing
    _OrtDatas = Nothing
    _Query = Nothing
    _DatenLog = Nothing
    ' InvalidRefListItems is refreshed and BirdBaseZentralen is disposed before being released.
    ' They are the only two instances that receive a call before their field is set to Nothing.
    If _InvalidRefListItems IsNot Nothing Then
      _InvalidRefListItems.Refresh()
      _InvalidRefListItems = Nothing
    End If
    If _BirdBaseZentralen IsNot Nothing Then
      _BirdBaseZentralen.Dispose()
      _BirdBaseZentralen = Nothing
    End If
  End Sub

  ''' <summary>
  ''' Builds a new collection on every call. It loads services of the one given layer type from the
  ''' database and the WMS data folder, using the proxy from the options.
  ''' </summary>
  Public Function GetWMSServices(LayerType As clsWMSService.eLayerType) As clsWMSServices
    Dim WMSServices As New clsWMSServices
    WMSServices.Proxy = _App.Optionen.ProxySettings.Proxy
    WMSServices.AddWMSServices(_App.Database.OLEDBConnection, _App.System.WMSDataFolder, LayerType)
    Return WMSServices
  End Function

  ''' <summary>
  ''' This parameterless overload loads three fixed layer types in order: DefaultDeutschland,
  ''' DGK5Deutschland, then TKDeutschland.
  ''' </summary>
  Public Function GetWMSServices() As clsWMSServices
    Dim WMSServices As New clsWMSServices
    WMSServices.Proxy = _App.Optionen.ProxySettings.Proxy
    WMSServices.AddWMSServices(_App.Database.OLEDBConnection, _App.System.WMSDataFolder, clsWMSService.eLayerType.DefaultDeutschland)
    WMSServices.AddWMSServices(_App.Database.OLEDBConnection, _App.System.WMSDataFolder, clsWMSService.eLayerType.DGK5Deutschland)
    WMSServices.AddWMSServices(_App.Database.OLEDBConnection, _App.System.WMSDataFolder, clsWMSService.eLayerType.TKDeutschland)
    Return WMSServices
  End Function

  Public Function GetWMTSProvider() As clsGMapMaps
    Dim GMapSF As clsGMapMaps
    Dim BingUsed As Boolean = False
    Dim HereUsed As Boolean = False

    ' A provider counts as used when its credentials are non-blank after trimming. Here needs only
    ' one of its two values, so HereAppCode = "  " with HereAppID = "abc" still sets HereUsed to
    ' True.
    If Not Application.Map.BingMapsAPIKey.Trim = "" Then BingUsed = True
    If Not Application.Map.HereAppCode.Trim = "" Then HereUsed = True
    If Not Application.Map.HereAppID.Trim = "" Then HereUsed = True

    GMapSF = New clsGMapMaps(BingUsed, HereUsed, Application.Map.YandexEnabled)

    ' WMTS providers are added before WMS providers. They draw on the database, the WMTS, map tile
    ' and WMS folders, and the application type.
    GMapSF.AddWMTSProvider(Application.Database.OLEDBConnection, Application.System.WMTSDataFolder, Application.System.MapTilesDataFolder, Application.Version.AppType)
    GMapSF.AddWMSProvider(Application.Database.OLEDBConnection, Application.System.WMSDataFolder)

    Return GMapSF

  End Function

  ''' <summary>
  ''' The point is built through Factory, which creates the geometry factory on first use.
  ''' </summary>
  Public Function CreatePoint(x As Double, y As Double) As NetTopologySuite.Geometries.Point
    Return Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(x, y))
  End Function

  Public Function CreatePoint(oCoord As NetTopologySuite.Geometries.Coordinate) As NetTopologySuite.Geometries.Point
    Return Factory.CreatePoint(oCoord)
  End Function

  ''' <summary>
  ''' Relays the child's progress step with its source tag. Because the field is WithEvents, an
  ''' instance recreated after Reset is wired to this handler as soon as it is assigned.
  ''' </summary>
  Private Sub _EditableItems_PerformProgressStep() Handles _EditableItems.PerformProgressStep
    RaiseEvent PerformProgressStep(eProgressStepType.EditableItems)
  End Sub

  Private Sub _LockItems_PerformProgressStep() Handles _LockItems.PerformProgressStep
    RaiseEvent PerformProgressStep(eProgressStepType.LockItems)
  End Sub

  Private Sub _EditableItems_SetProgressData(InfoText As String, MaxValue As Integer) Handles _EditableItems.SetProgressData
    RaiseEvent SetProgressData(InfoText, MaxValue)
  End Sub

End Class
