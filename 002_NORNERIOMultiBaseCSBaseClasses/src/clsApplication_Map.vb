' Supplies the map component with its tile cache and related settings for one application object.
' GMap_Cache resolves the cache lazily: it tries a server cache built from the web tile server
' connection string first and a file cache second, then keeps the result until GMap_Cache_Reset
' clears it. GMap_Cache_Connection opens a database connection that matches the provider type of
' the resolved cache, and ServerCacheConnectionError exposes the error text handed to the last
' server attempt.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports GMap.NET

Public Class clsApplication_Map
  Private _App As clsApplication = Nothing
  Private _Cache As PureImageCache = Nothing
  ''' <summary>
  ''' Cleared right before each server cache attempt and passed into that call, so its content
  ''' relates only to the most recent attempt.
  ''' </summary>
  Private _ServerCacheConnectionError As String = ""



  Public ReadOnly Property ServerCacheConnectionError As String
    Get
      Return _ServerCacheConnectionError
    End Get
  End Property


  Public Sub New(Application As clsApplication)
    _App = Application
  End Sub

  ''' <summary>
  ''' Dropping the cached instance makes the next GMap_Cache read resolve again from the current
  ''' connection string and file cache parameters.
  ''' </summary>
  Public Sub GMap_Cache_Reset()
    If _Cache IsNot Nothing Then _Cache = Nothing
  End Sub

  Public Property YandexEnabled As Boolean = False
  Public Property HereAppCode As String = ""
  Public Property HereAppID As String = ""
  Public Property BingMapsAPIKey As String = ""
  Public Property GMap_UseDataMaintenance As Boolean = True
  Public Property GMap_IsCacheUsed As Boolean = True
  Public Property IsSaveZoomStep As Boolean = True
  Public Property OverviewMap_MapType As eBundeslandMaps = 0
  Public Property OverviewMap_ImageFile As String = ""


  Public ReadOnly Property GMap_ServerCacheConnectionStringText As String
    Get
      ' The stored connection string is parsed into UDL data and rebuilt through
      ' ConnectionString(False, True), so the text returned is the regenerated form and not the
      ' stored value.
      Dim ConnString As String = _App.Parameter.ConnectionStringWebTileServer.Value
      Dim UDLData As New NORNERIO.Standard.Components.clsUDLData
      UDLData.FromConnectionString(ConnString)
      ConnString = UDLData.ConnectionString(False, True)
      Return ConnString
    End Get
  End Property


  ''' <summary>
  ''' Reading this property evaluates GMap_Cache first, so it can create the cache as a side effect.
  ''' It returns Nothing when no cache resolves or the cache type matches none of the branches.
  ''' Nothing is stored here, so each read connects anew.
  ''' </summary>
  Public ReadOnly Property GMap_Cache_Connection As Object
    Get
      Dim conn As Object = Nothing
      Dim ConnStr = ""
      If GMap_Cache Is Nothing Then Return Nothing

      ' File based providers open a fixed path below the cache location: a CacheLocation of
      ' C:\Tiles gives C:\Tiles\TileDBv3\Data.db here, and the Access and SQL CE branches differ
      ' only by the .mdb and .sdf extensions.
      If TypeOf GMap_Cache Is CacheProviders.SQLitePureImageCache Then
        conn = _App.NetObjects.Access.ConnectDataBase_File(CType(GMap_Cache, CacheProviders.SQLitePureImageCache).CacheLocation + "\TileDBv3\Data.db", "", False, False)
      ElseIf TypeOf GMap_Cache Is CacheProviders.AccessPureImageCache Then
        conn = _App.NetObjects.Access.ConnectDataBase_File(CType(GMap_Cache, CacheProviders.AccessPureImageCache).CacheLocation + "\TileDBv3\Data.mdb", "", False, False)
      ElseIf TypeOf GMap_Cache Is CacheProviders.MsSQLCePureImageCache Then
        conn = _App.NetObjects.Access.ConnectDataBase_File(CType(GMap_Cache, CacheProviders.MsSQLCePureImageCache).CacheLocation + "\TileDBv3\Data.sdf", "", False, False)
      ElseIf TypeOf GMap_Cache Is CacheProviders.MsSQLPureImageCache Then
        'String kann auch übergeben werden
        'Selbstbaulösung verwenden, weil hier View zur Berechnung gebraucht werden, die mit ConnectDataBase_File nicht erstellt werden
        ConnStr = CType(GMap_Cache, CacheProviders.MsSQLPureImageCache).ConnectionString
        ' The provider's connection string is prefixed with an OLE DB provider per server type
        ' (sqlncli, oracle, NPGSQL) before it goes to the connection string variant.
        ConnStr = "Provider=sqlncli;" + ConnStr
        conn = _App.NetObjects.Access.ConnectDataBase_ConnectionString(ConnStr, False)
      ElseIf TypeOf GMap_Cache Is CacheProviders.OraclePureImageCache Then
        'String kann auch übergeben werden
        'Selbstbaulösung verwenden, weil hier View zur Berechnung gebraucht werden, die mit ConnectDataBase_File nicht erstellt werden
        ConnStr = CType(GMap_Cache, CacheProviders.OraclePureImageCache).ConnectionString
        ConnStr = "Provider=oracle;" + ConnStr
        conn = _App.NetObjects.Access.ConnectDataBase_ConnectionString(ConnStr, False)
      ElseIf TypeOf GMap_Cache Is CacheProviders.PostgreSQLPureImageCache Then
        'Selbstbaulösung verwenden, weil hier View zur Berechnung gebraucht werden, die mit ConnectDataBase_File nicht erstellt werden
        ConnStr = CType(GMap_Cache, CacheProviders.PostgreSQLPureImageCache).ConnectionString
        ConnStr = "Provider=NPGSQL;" + ConnStr
        conn = _App.NetObjects.Access.ConnectDataBase_ConnectionString(ConnStr, False)
      End If
      Return conn
    End Get
  End Property

  Public ReadOnly Property GMap_Cache As PureImageCache
    Get
      ' The server cache is tried first and wins whenever it yields an instance.
      If _Cache Is Nothing Then
        'Server Cache nutzen?
        _ServerCacheConnectionError = ""
        _Cache = NORNERIO.Standard.GIS.clsFunctions.GetGMapServerCache(_App.Parameter.ConnectionStringWebTileServer.Value, _ServerCacheConnectionError)
      End If
      ' The file cache is only a fallback. If both calls return Nothing, _Cache stays empty and
      ' every later read retries both.
      If _Cache Is Nothing Then
        'File Cache nutzen?
        _Cache = NORNERIO.Standard.GIS.clsFunctions.GetGMapFileCache(_App.Parameter.WebTileFileCache.Value)
      End If
      Return _Cache
    End Get
  End Property

End Class
