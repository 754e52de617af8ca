' Builds and holds a catalogue of map tile providers for GMap.NET, each registered under a
' normalised GUID string together with a group name, caption and EPSG code. The constructor
' registers built-in web tile providers. AddWMSProvider and AddWMTSProvider then add providers
' described by database rows, XML description files in a folder and local tile sources. Every
' source skips GUIDs already in the catalogue, so the first registration of a GUID wins. The
' getter and sorting functions read the two dictionaries through FormatGUID_Std, so callers may
' pass GUIDs in any format that function accepts.
Imports NORNERIO.Standard.GIS.clsGMapFunctions
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports GMap.Net.clsFunctions
Imports System.IO
Imports System.Xml

Public Class clsGMapMaps

    ''' <summary>
    ''' Describes one catalogue entry for display and projection: GroupName groups entries in lists,
    ''' Caption is the visible name, and EPSG is the coordinate system code reported by
    ''' GetMapProviderEPSG.
    ''' </summary>
    Public Structure udtMapProviderData
        Dim GroupName As String
        Dim Caption As String
        Dim EPSG As Integer
    End Structure

    ''' <summary>
    ''' Provider objects keyed by GUID strings already passed through FormatGUID_Std; every lookup
    ''' normalises its argument the same way, so keys must never be stored unformatted.
    ''' </summary>
    Private _MapProviders As New Dictionary(Of String, GMap.NET.MapProviders.GMapProvider)

    ''' <summary>
    ''' Metadata for the same keys as _MapProviders; each registering path adds to both dictionaries
    ''' under the same key, and ClearWMTSProvider removes from both.
    ''' </summary>
    Private _MapProvidersData As New Dictionary(Of String, udtMapProviderData)

    ''' <summary>
    ''' The three flags choose which optional built-in provider families are registered, while the
    ''' OpenStreetMap, OpenTopoMap and the two Maps34u entries are always added; registration order
    ''' sets the dictionary enumeration order before any sorting.
    ''' </summary>
    Sub New(ByVal AddBingProviders As Boolean, ByVal AddHereProviders As Boolean, ByVal AddYandexProviders As Boolean)
        _MapProviders.Clear()
        _MapProvidersData.Clear()
        If AddBingProviders = True Then AddStandardMap(eStandardWebTileMaps.BingHybridMapProvider)
        If AddBingProviders = True Then AddStandardMap(eStandardWebTileMaps.BingMapProvider)
        If AddBingProviders = True Then AddStandardMap(eStandardWebTileMaps.BingSatelliteMapProvider)
        If AddHereProviders = True Then AddStandardMap(eStandardWebTileMaps.HereHybridMapProvider)
        If AddHereProviders = True Then AddStandardMap(eStandardWebTileMaps.HereMapProvider)
        If AddHereProviders = True Then AddStandardMap(eStandardWebTileMaps.HereSatelliteMapProvider)
        If AddYandexProviders = True Then AddStandardMap(eStandardWebTileMaps.YandexHybridMapProvider)
        AddStandardMap(eStandardWebTileMaps.OpenStreetMapProvider_DE)
        AddStandardMap(eStandardWebTileMaps.OpenTopoMap)
        AddStandardMap(eStandardWebTileMaps.Maps34u_DTK)
        AddStandardMap(eStandardWebTileMaps.Maps34u_OSM)
    End Sub
    ''' <summary>
    ''' Packs the three values into a new record; GetMapProviderData also uses it with empty strings
    ''' and 0 to build its not-found result.
    ''' </summary>
    Private Function GetNewMapProviderData(ByVal GroupName As String, ByVal Caption As String, ByVal EPSG As Integer) As udtMapProviderData
        Dim MapProviderData As New udtMapProviderData
        MapProviderData.GroupName = GroupName
        MapProviderData.EPSG = EPSG
        MapProviderData.Caption = Caption
        Return MapProviderData
    End Function

    ''' <summary>
    ''' Registers one built-in provider: the enum value is turned into its GUID, and the matching
    ''' GMap.NET singleton instance is stored with metadata from the enum's group name and caption,
    ''' always with EPSG 3857. Enum values without a Case arm add nothing.
    ''' </summary>
    Private Sub AddStandardMap(ByVal nValue As eStandardWebTileMaps)
        Dim GUID As String = ""
        Dim MapProviderData As New udtMapProviderData
        ' An empty GUID for the enum value ends the method before any dictionary is touched, so an
        ' enum value without a GUID is silently skipped.
        GUID = GetGUIDFromEnum(nValue)
        If GUID_Empty(GUID) = True Then Exit Sub
        ' Dictionary.Add raises an exception for a key that is already present, so calling this
        ' twice for the same enum value fails; the constructor clears both dictionaries first to
        ' start from a known empty state.
        Select Case nValue
            Case eStandardWebTileMaps.BingHybridMapProvider
                _MapProviders.Add(GUID, GMap.Net.MapProviders.BingHybridMapProviderAPI.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.BingMapProvider
                _MapProviders.Add(GUID, GMap.Net.MapProviders.BingMapProviderAPI.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.BingSatelliteMapProvider
                _MapProviders.Add(GUID, GMap.Net.MapProviders.BingSatelliteMapProviderAPI.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.HereHybridMapProvider
                _MapProviders.Add(GUID, GMap.Net.MapProviders.HereHybridMapProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.HereSatelliteMapProvider
                _MapProviders.Add(GUID, GMap.Net.MapProviders.HereSateliteMapProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.HereMapProvider
                _MapProviders.Add(GUID, GMap.Net.MapProviders.HereMapProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.OpenStreetMapProvider_DE
                _MapProviders.Add(GUID, GMap.Net.MapProviders.OpenStreetMapGermanyProviderDE.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.OpenStreetMapProvider_34u
                _MapProviders.Add(GUID, GMap.Net.MapProviders.OpenStreetMap34uProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.Maps34u_DTK
                _MapProviders.Add(GUID, GMap.Net.MapProviders.Maps34uDTKProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.Maps34u_OSM
                _MapProviders.Add(GUID, GMap.Net.MapProviders.Maps34uOSMProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.OpenTopoMap
                _MapProviders.Add(GUID, GMap.Net.MapProviders.OpenTopoMapProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.YandexHybridMapProvider
                _MapProviders.Add(GUID, GMap.NET.MapProviders.YandexHybridMapProvider.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
            Case eStandardWebTileMaps.WMTSBKGTopPlusOpen
                _MapProviders.Add(GUID, GMap.Net.MapProviders.WMTSBKGTopPlusOpen.Instance)
                MapProviderData = GetNewMapProviderData(GetGroupNameFromEnum(nValue), GetCaptionFromEnum(nValue), 3857)
                _MapProvidersData.Add(GUID, MapProviderData)
        End Select
    End Sub

    ''' <summary>
    ''' Drops every entry whose provider object is a WMTSProvider or a WMSProvider, so
    ''' AddWMSProvider and AddWMTSProvider can reload those sources without their ExistsProvider
    ''' checks skipping the old entries.
    ''' </summary>
    Public Sub ClearWMTSProvider()
        Dim RemItems As New List(Of String)
        ' Keys are gathered first and removed in a second loop, because removing from a Dictionary
        ' while enumerating its Keys raises an InvalidOperationException.
        For Each Item As String In _MapProviders.Keys
            If TypeOf _MapProviders(Item) Is GMap.Net.MapProviders.WMTSProvider Then
                RemItems.Add(Item)
            ElseIf TypeOf _MapProviders(Item) Is WMSProvider Then
                RemItems.Add(Item)
            End If
        Next
        ' Both dictionaries are checked separately, so a key present in only one of them is still
        ' removed from that one without error.
        For Each Item As String In RemItems
            If _MapProviders.ContainsKey(Item) Then
                _MapProviders.Remove(Item)
            End If
            If _MapProvidersData.ContainsKey(Item) Then
                _MapProvidersData.Remove(Item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Registers WMS base layers from two sources in order: rows of tblConfigWMS, then .mwsx files
    ''' under XMLFilesFolder. For each layer it derives a halving scale pyramid and matching matrix
    ''' sizes from the layer's extent, so the WMS source can be addressed like a tiled layer of 256
    ''' by 256 pixels. A Nothing connection or a folder that does not exist simply skips that
    ''' source.
    ''' </summary>
    Public Sub AddWMSProvider(Connection As Object, XMLFilesFolder As String)

        Dim WMSProvider As WMSProvider
        Dim Access As New clsAccess
        Dim Proj As New clsProjection
        Dim CoordinateSystems As New clsCoordinateSystems
        Dim Service As clsWMSService
        Dim FS As clsFileSearch = Nothing
        Dim WMSDataSet As DataSet = Nothing
        Dim MapProviderData As udtMapProviderData

        Dim Scales() As Double = Nothing
        Dim Sizes() As GSize = Nothing

        Dim EPSG As Integer = 0

        Dim MaxScale As Double
        Dim MaxWidth As Double
        Dim MaxHeight As Double
        Dim RefFactor As Double
        Dim TopLeftLat As Double
        Dim TopLeftLon As Double
        Dim TopLeftX As Double
        Dim TopLeftY As Double
        Dim BottomRightLat As Double
        Dim BottomRightLon As Double
        Dim BottomRightX As Double
        Dim BottomRightY As Double

        Dim MaxScaleLevel As Integer = 0
        Dim GUID_WMTS As String = ""
        Dim Caption As String = ""

        ' The table and both fields are checked before querying, so an older database without
        ' these columns leaves the database source out instead of failing.
        If Connection IsNot Nothing Then
            If Access.ExistTable(Connection, "tblConfigWMS") = True Then
                If Access.ExistField(Connection, "tblConfigWMS", "ID_LayerType") = True Then
                    If Access.ExistField(Connection, "tblConfigWMS", "GUID_WMS") = True Then
                        ' Only rows not flagged deleted, with Bundesland strictly between 20000
                        ' and 20018 and ID_LayerType 3, are read.
                        WMSDataSet = Access.GetDataSet(Connection, "SELECT * FROM tblConfigWMS WHERE NOT Flag_Deleted=1 AND Bundesland > 20000 AND Bundesland < 20018 AND ID_LayerType=3")
                        For Each Row As DataRow In WMSDataSet.Tables(0).Rows
                            GUID_WMTS = FormatGUID_Std(NZ(Row("GUID_WMS"), "").ToString)
                            Caption = NZ(Row("Titel"), "").ToString
                            ' Rows whose GUID is not valid after formatting are skipped, and so is
                            ' any GUID already registered, which keeps built-in or earlier entries
                            ' from being replaced.
                            If IsGUID(GUID_WMTS) = False Then Continue For
                            If ExistsProvider(GUID_WMTS) = True Then Continue For
                            EPSG = 0
                            ' SRS is expected as text such as "EPSG:25832"; after removing the
                            ' prefix a numeric value is taken as the EPSG code, while a missing or
                            ' non-numeric SRS leaves EPSG at 0 and the row is skipped on the next
                            ' line.
                            If IsNumeric(NZ(Row("SRS"), "").ToString.Replace("EPSG:", "")) = True Then EPSG = NZ(Row("SRS"), "").ToString.Replace("EPSG:", "")
                            If EPSG = 0 Then Continue For
                            TopLeftLon = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("xMinBBox"), 0))
                            TopLeftLat = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("yMinBBox"), 0))
                            ' The X/Y copies are taken before ProjectPoint, so they keep the
                            ' bounding box values in the row's own EPSG system; the extent, scale
                            ' pyramid and origin are computed from these, while the Lon/Lat pair
                            ' handed to ProjectPoint with target 4326 later becomes the Min/Max
                            ' bounds.
                            TopLeftX = TopLeftLon
                            TopLeftY = TopLeftLat
                            Proj.ProjectPoint(TopLeftLon, TopLeftLat, EPSG, 4326)

                            BottomRightLon = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("xMaxBBox"), 0))
                            BottomRightLat = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("yMaxBBox"), 0))
                            BottomRightX = BottomRightLon
                            BottomRightY = BottomRightLat
                            Proj.ProjectPoint(BottomRightLon, BottomRightLat, EPSG, 4326)

                            ' Width and height are measured in the units of the row's EPSG system;
                            ' the larger of the two decides the top scale.
                            MaxWidth = BottomRightX - TopLeftX
                            MaxHeight = BottomRightY - TopLeftY
                            ' Dividing by 0.07168, which is 256 times 0.00028, gives the scale
                            ' denominator at which the larger side fits one 256-pixel tile.
                            ' Example: a width of 100000 and height of 80000 give RefFactor 100000
                            ' / 0.07168, about 1395089.
                            If MaxWidth > MaxHeight Then
                                RefFactor = MaxWidth / 0.07168
                            Else
                                RefFactor = MaxHeight / 0.07168
                            End If

                            '0,07168 / 256 = 0,00028

                            MaxScale = RefFactor
                            ' Counts levels by halving until the value drops below 300. From
                            ' 1395089 the halves run 697545, 348772 and on down to 341 and then
                            ' 170, so MaxScaleLevel ends at 13; the loop limit of 100 caps the
                            ' count for very large extents.
                            MaxScaleLevel = 1
                            For i As Integer = 1 To 100
                                MaxScale = MaxScale / 2
                                If MaxScale < 300 Then Exit For
                                MaxScaleLevel += 1
                            Next

                            ' Scales gets MaxScaleLevel + 1 entries, level 0 being RefFactor and
                            ' each further level half of the previous. In the example Scales(13)
                            ' is about 170, the first halving below 300.
                            ReDim Scales(MaxScaleLevel)
                            Scales(0) = RefFactor
                            For i As Integer = 1 To MaxScaleLevel
                                Scales(i) = Scales(i - 1) / 2
                            Next

                            ' Matrix sizes double per level to match the halving scales: 1x1 tiles
                            ' at level 0, 2x2 at level 1, up to 8192x8192 at level 13 in the
                            ' example.
                            ReDim Sizes(MaxScaleLevel)
                            Sizes(0) = New GSize(1, 1)
                            For i As Integer = 1 To MaxScaleLevel
                                Sizes(i) = New GSize(Sizes(i - 1).Width * 2, Sizes(i - 1).Height * 2)
                            Next


                            ' Most settings are copied straight from the row; NZ supplies an empty
                            ' string or 0 for null columns.
                            WMSProvider = New WMSProvider(GUID_WMTS, Caption)
                            With WMSProvider
                                .Copyright = NZ(Row("Copyright"), "").ToString
                                .BasisURL = NZ(Row("BasisURL"), "").ToString
                                .Layer = NZ(Row("Layer"), "").ToString
                                .Username = NZ(Row("Username"), "").ToString
                                .Password = NZ(Row("Password"), "").ToString
                                .AuthType = NZ(Row("ID_AuthType"), 0)
                                .Format = NZ(Row("Format"), "").ToString
                                .SRS = NZ(Row("SRS"), "").ToString
                                .Styles = NZ(Row("Styles"), "").ToString
                                .MergeLayers = NZ(Row("MergeLayers"), "").ToString
                                .MergeLayersTransparent = NZ(Row("MergeLayersTransparent"), 0)
                                .Transparent = NZ(Row("Transparent"), 0)
                                .UseTransparent = NZ(Row("UseTransparent"), 0)
                                .ScaleDenominator = Scales
                                .MatrixSize = Sizes
                                .MaxLatitude = BottomRightLat
                                .MaxLongitude = BottomRightLon
                                .MinLatitude = TopLeftLat
                                .MinLongitude = TopLeftLon
                                .Proj4 = CoordinateSystems.GetProj4String(EPSG)
                                .InvertedAxisY = False
                                .MaxZoom = MaxScaleLevel
                                .MinZoom = 0
                                .OriginX = TopLeftX
                                ' OriginY takes BottomRightY, which holds the yMax value, so the
                                ' tile origin is the xMin/yMax corner in the source system.
                                .OriginY = BottomRightY
                                .TileSizeHeight = 256
                                .TileSizeWidth = 256
                                ' In GMap.NET a RectLatLng is given by its top-left latitude and
                                ' longitude plus longitude width and latitude height, so the area
                                ' spans from MaxLatitude/MinLongitude across the projected bounds.
                                .Area = New RectLatLng(.MaxLatitude, .MinLongitude, .MaxLongitude - .MinLongitude, .MaxLatitude - .MinLatitude)
                            End With
                            ' The ExistsProvider check above has already skipped registered GUIDs,
                            ' so this removal only keeps Add from failing if the key appears by
                            ' other means.
                            If _MapProviders.ContainsKey(GUID_WMTS) = True Then _MapProviders.Remove(GUID_WMTS)
                            _MapProviders.Add(GUID_WMTS, WMSProvider)
                            MapProviderData = New udtMapProviderData
                            ' The group name is "WMTS: " plus the name returned for the row's
                            ' Bundesland value, so WMS layers are listed in the same groups as
                            ' WMTS layers of that value.
                            MapProviderData.GroupName = "WMTS: " & GetBundeslandName(NZ(Row("Bundesland"), 0))
                            MapProviderData.Caption = Caption
                            MapProviderData.EPSG = EPSG
                            If _MapProvidersData.ContainsKey(GUID_WMTS) = True Then _MapProvidersData.Remove(GUID_WMTS)
                            _MapProvidersData.Add(GUID_WMTS, MapProviderData)
                        Next
                    End If
                End If
            End If
        End If

        ' The second source runs after the database, so an .mwsx file whose GUID matches a
        ' database row is skipped by the ExistsProvider check.
        If Directory.Exists(XMLFilesFolder) = True Then
            FS = New clsFileSearch(XMLFilesFolder, "*.*", "*")
            FS.IsSearchInSubDirectorys = True
            ' Searches subdirectories as well, because IsSearchInSubDirectorys is set before
            ' Search is called.
            FS.Search(New System.IO.DirectoryInfo(XMLFilesFolder), "*.mwsx")
            For Each File As FileInfo In FS.Files
                Service = New clsWMSService(File.FullName)
                If GUID_Empty(Service.GUID_WMS) = True Then Continue For
                ' Only files describing a WMTS base layer are used; files with any other layer
                ' type are ignored.
                If Service.LayerType <> clsWMSService.eLayerType.WMTSBaseLayer Then Continue For
                ' Files whose EPSG system is not metric according to IsMetrisch are skipped, since
                ' the scale pyramid below divides the extent in that system's units by a pixel
                ' size.
                If CoordinateSystems.IsMetrisch(Service.EPSG) = False Then Continue For
                GUID_WMTS = FormatGUID_Std(Service.GUID_WMS)
                Caption = Service.Titel

                ' The file stores its bounds in WGS84, so here the direction is reversed: the X/Y
                ' values are handed to ProjectPoint from 4326 into the service's own EPSG system
                ' before the extent is measured, while the Min/Max bounds further down keep the
                ' WGS84 values.
                TopLeftY = Service.yMinWGS84
                BottomRightY = Service.yMaxWGS84
                TopLeftX = Service.xMinWGS84
                BottomRightX = Service.xMaxWGS84
                ' Unlike the database path there are no separate copies; the same X/Y variables
                ' feed both the extent and the origin.
                Proj.ProjectPoint(TopLeftX, TopLeftY, 4326, Service.EPSG)
                Proj.ProjectPoint(BottomRightX, BottomRightY, 4326, Service.EPSG)
                MaxWidth = BottomRightX - TopLeftX
                MaxHeight = BottomRightY - TopLeftY
                If MaxWidth > MaxHeight Then
                    RefFactor = MaxWidth / 0.07168
                Else
                    RefFactor = MaxHeight / 0.07168
                End If

                '0,07168 / 256 = 0,00028

                MaxScale = RefFactor
                MaxScaleLevel = 1
                For i As Integer = 1 To 100
                    MaxScale = MaxScale / 2
                    If MaxScale < 300 Then Exit For
                    MaxScaleLevel += 1
                Next

                ReDim Scales(MaxScaleLevel)
                Scales(0) = RefFactor
                For i As Integer = 1 To MaxScaleLevel
                    Scales(i) = Scales(i - 1) / 2
                Next

                ReDim Sizes(MaxScaleLevel)
                Sizes(0) = New GSize(1, 1)
                For i As Integer = 1 To MaxScaleLevel
                    Sizes(i) = New GSize(Sizes(i - 1).Width * 2, Sizes(i - 1).Height * 2)
                Next


                ' Apart from the source of each value, this follows the database path: same
                ' pyramid rule, 256-pixel tiles, origin at the xMin/yMax corner and no inverted Y
                ' axis.
                WMSProvider = New WMSProvider(GUID_WMTS, Caption)
                With WMSProvider
                    .Copyright = Service.Copyright
                    .BasisURL = Service.BasisURL
                    .Layer = Service.Layer
                    .AuthType = Service.AuthType
                    .Username = Service.Username
                    .Password = Service.Password
                    .Format = Service.Format
                    ' SRS is rebuilt from the numeric EPSG with the "EPSG:" prefix, matching the
                    ' text form the database path reads.
                    .SRS = "EPSG:" & Service.EPSG
                    .ScaleDenominator = Scales
                    .MergeLayers = Service.MergeLayers
                    .MergeLayersTransparent = Service.MergeLayersTransparent
                    .UseTransparent = Service.UseTransparent
                    .Transparent = Service.Transparent
                    .MatrixSize = Sizes
                    ' The bounds are the untransformed WGS84 values from the file, not the
                    ' projected X/Y values used for the pyramid.
                    .MaxLatitude = Service.yMaxWGS84
                    .MaxLongitude = Service.xMaxWGS84
                    .MinLatitude = Service.yMinWGS84
                    .MinLongitude = Service.xMinWGS84
                    .Proj4 = CoordinateSystems.GetProj4String(Service.EPSG)
                    .InvertedAxisY = False
                    .MaxZoom = MaxScaleLevel
                    .MinZoom = 0
                    .OriginX = TopLeftX
                    .OriginY = BottomRightY
                    .TileSizeHeight = 256
                    .TileSizeWidth = 256
                    .Styles = Service.Styles
                    .Area = New RectLatLng(.MaxLatitude, .MinLongitude, .MaxLongitude - .MinLongitude, .MaxLatitude - .MinLatitude)
                End With
                If _MapProviders.ContainsKey(GUID_WMTS) = True Then _MapProviders.Remove(GUID_WMTS)
                _MapProviders.Add(GUID_WMTS, WMSProvider)

                MapProviderData = New udtMapProviderData
                MapProviderData.GroupName = "WMTS: " & GetBundeslandName(Service.Bundesland)
                MapProviderData.Caption = Service.Titel
                MapProviderData.EPSG = Service.EPSG
                If _MapProvidersData.ContainsKey(GUID_WMTS) = True Then _MapProvidersData.Remove(GUID_WMTS)
                _MapProvidersData.Add(GUID_WMTS, MapProviderData)

            Next
            FS = Nothing
        End If

        ' The local helpers are released and the DataSet is disposed only if the database query
        ' ran.
        Access = Nothing
        Proj = Nothing
        CoordinateSystems = Nothing
        If WMSDataSet IsNot Nothing Then
            WMSDataSet.Dispose()
            WMSDataSet = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Registers tiled providers from three sources in order: rows of tblConfigWMTS, .mwtsx XML
    ''' files under XMLFilesFolder, and local tile sources in MapTilesFolder. Layer types 1 and 3
    ''' become WMTSProvider objects with explicit scale and matrix tables; type 3 can also carry an
    ''' overlay URL. Type 2 becomes an OSMProvider that only has a URL format. Any "#APPTYPE#"
    ''' placeholder in URL formats is replaced by the AppType number.
    ''' </summary>
    Public Sub AddWMTSProvider(Connection As Object, XMLFilesFolder As String, MapTilesFolder As String, AppType As Integer)
        Dim WMTSProvider As WMTSProvider
        Dim OSMProvider As OSMProvider
        Dim MapTileProvider As MapTilesOSMProvider
        Dim Access As clsAccess = Nothing
        Dim WMTS_DataSet As DataSet = Nothing
        Dim XMLDocument As XmlDocument
        Dim Node As XmlNode
        Dim CoordinateSystems As New clsCoordinateSystems

        Dim GUID_WMTS As String = ""
        Dim Caption As String = ""
        Dim GroupName As String = ""
        Dim TopLeftLat As Double
        Dim TopLeftLon As Double
        Dim BottomRightY As Double
        Dim BottomRightX As Double
        Dim TopLeftX As Double
        Dim TopLeftY As Double
        Dim Bundesland As Integer
        Dim TileWidth As Integer
        Dim TileHeight As Integer
        Dim ScaleDenominator As String
        Dim MatrixSize As String
        Dim MatrixSizeTemp() As String
        Dim MatrixSizeValues() As String
        Dim sScaleDenominator() As String
        Dim Scales() As Double = Nothing
        Dim Sizes() As GSize = Nothing
        Dim Size As GSize
        Dim EPSG As Integer

        Dim LayerType As Integer
        Dim MapTilesDirectory As DirectoryInfo
        Dim MapTilesFile As FileInfo
        Dim FS As clsFileSearch = Nothing
        Dim MapTileExt As String
        Dim MapProviderData As udtMapProviderData

        ' A Nothing connection skips the database source but the XML and tile folder sources still
        ' run.
        Access = New clsAccess
        If Connection IsNot Nothing Then
            If Access.ExistTable(Connection, "tblConfigWMTS") = True Then
                ' Rows flagged deleted and rows with Bundesland outside the range strictly between
                ' 20000 and 20018 are left out; ID_LayerType is not filtered here, so the Select
                ' Case below decides per row.
                WMTS_DataSet = Access.GetDataSet(Connection, "SELECT * FROM tblConfigWMTS WHERE NOT Flag_Deleted=1 AND Bundesland > 20000 AND Bundesland < 20018")
                For Each Row As DataRow In WMTS_DataSet.Tables(0).Rows
                    GUID_WMTS = FormatGUID_Std(NZ(Row("GUID_WMTS"), "").ToString)
                    Caption = NZ(Row("Caption"), "").ToString
                    If IsGUID(GUID_WMTS) = False Then Continue For
                    If ExistsProvider(GUID_WMTS) = True Then Continue For
                    ' Layer type defaults to 1 when the table has no ID_LayerType column; a null
                    ' value in an existing column also gives 1.
                    LayerType = 1
                    If Row.Table.Columns.Contains("ID_LayerType") = True Then
                        LayerType = NZ(Row("ID_LayerType"), 1)
                    End If
                    ' Layer types other than 1, 2 and 3 fall through the Select Case, so such rows
                    ' register nothing.
                    Select Case LayerType
                        Case 1, 3

                            ' The bounds are read directly in the row's stored values; unlike
                            ' AddWMSProvider, no projection step is applied here.
                            TopLeftY = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("MinLatitude"), 0))
                            BottomRightY = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("MaxLatitude"), 0))
                            TopLeftX = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("MinLongitude"), 0))
                            BottomRightX = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("MaxLongitude"), 0))
                            ' OriginX and OriginY are separate columns, so the tile origin is not
                            ' taken from the bounds.
                            TopLeftLon = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("OriginX"), 0))
                            TopLeftLat = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(Row("OriginY"), 0))

                            ' Tiles are 256 by 256 unless the optional TileSize column overrides
                            ' them further down.
                            TileWidth = 256
                            TileHeight = 256
                            Scales = Nothing
                            ' ScaleDenominator is a pipe-separated list such as
                            ' "559082264|279541132|139770566"; each part is read with CDbl_DE. An
                            ' empty field leaves Scales as Nothing.
                            ScaleDenominator = NZ(Row("ScaleDenominator"), "").ToString
                            If ScaleDenominator.Trim <> "" Then
                                sScaleDenominator = ScaleDenominator.Split("|")
                                ReDim Scales(sScaleDenominator.Length - 1)
                                For i As Integer = 0 To sScaleDenominator.Length - 1
                                    Scales(i) = BaseClasses.clsGlobalFunctions.CDbl_DE(sScaleDenominator(i))
                                Next
                            End If

                            Sizes = Nothing
                            ' MatrixSize is a pipe-separated list of "width,height" pairs, for
                            ' example "1,1|2,2|4,4" giving three GSize entries; an empty field
                            ' leaves Sizes as Nothing.
                            MatrixSize = NZ(Row("MatrixSize"), "").ToString
                            If MatrixSize.Trim <> "" Then
                                MatrixSizeTemp = MatrixSize.Split("|")
                                ReDim Sizes(MatrixSizeTemp.Length - 1)
                                For i As Integer = 0 To MatrixSizeTemp.Length - 1
                                    MatrixSize = MatrixSizeTemp(i)
                                    MatrixSizeValues = MatrixSize.Split(",")
                                    ' A pair without a comma makes MatrixSizeValues(1) out of
                                    ' range, and a non-integer part fails in CInt; neither is
                                    ' caught, so one malformed row stops the whole method.
                                    Size = New GSize(CInt(MatrixSizeValues(0)), CInt(MatrixSizeValues(1)))
                                    Sizes(i) = Size
                                Next
                            End If

                            ' TileSize is optional and must be exactly two comma-separated parts,
                            ' for example "512,512"; each part replaces the 256 default only when
                            ' IsNumber accepts it, so "512,x" changes the width alone.
                            If Row.Table.Columns.Contains("TileSize") = True Then
                                MatrixSize = NZ(Row("TileSize"), "").ToString
                                If MatrixSize.Trim <> "" Then
                                    MatrixSizeTemp = MatrixSize.Split(",")
                                    If MatrixSizeTemp.Length = 2 Then
                                        If IsNumber(MatrixSizeTemp(0).Trim) = True Then TileWidth = MatrixSizeTemp(0).Trim
                                        If IsNumber(MatrixSizeTemp(1).Trim) = True Then TileHeight = MatrixSizeTemp(1).Trim
                                    End If
                                End If
                            End If

                            ' The provider is keyed and named by the row's GUID and Caption; the
                            ' metadata EPSG is derived from the Proj4 string after registration.
                            WMTSProvider = New WMTSProvider(GUID_WMTS, Caption)
                            With WMTSProvider
                                .InvertedAxisY = NZ(Row("InvertedAxisY"), 0)
                                ' This Area is replaced by the RectLatLng assignment at the end of
                                ' the block, which builds it from the same bounds as top-left
                                ' corner plus width and height.
                                .Area = RectLatLng.FromLTRB(TopLeftX, BottomRightY, BottomRightX, TopLeftY)
                                ' A null MaxZoom gives 18 and a null MinZoom gives 0.
                                .MaxZoom = CInt(NZ(Row("MaxZoom"), 18))
                                .MinZoom = NZ(Row("MinZoom"), 0)
                                .Proj4 = NZ(Row("Proj4"), "").ToString
                                .ScaleDenominator = Scales
                                .MatrixSize = Sizes
                                .MinLatitude = TopLeftY
                                .MaxLatitude = BottomRightY
                                .MinLongitude = TopLeftX
                                .MaxLongitude = BottomRightX
                                .OriginX = TopLeftLon
                                .OriginY = TopLeftLat
                                .UrlFormat = NZ(Row("UrlFormat"), "").ToString
                                .AuthType = NZ(Row("ID_AuthType"), 0)
                                .Username = NZ(Row("Username"), "").ToString
                                .Password = NZ(Row("Password"), "").ToString
                                .Copyright = NZ(Row("Copyright"), "").ToString
                                .TileSizeWidth = TileWidth
                                .TileSizeHeight = TileHeight
                                ' Of the two Area assignments, this one is the value the provider
                                ' keeps.
                                .Area = New RectLatLng(.MaxLatitude, .MinLongitude, .MaxLongitude - .MinLongitude, .MaxLatitude - .MinLatitude)
                            End With
                            ' Only type 3 layers read UrlFormatOverlay, and only when the column
                            ' exists.
                            If LayerType = 3 Then
                                If Row.Table.Columns.Contains("UrlFormatOverlay") = True Then
                                    WMTSProvider.UrlFormatOverlay = NZ(Row("UrlFormatOverlay"), "").ToString
                                End If
                            End If

                            ' Both URL formats are searched for the literal "#APPTYPE#"; for
                            ' example with AppType 5 a URL containing "app=#APPTYPE#" becomes
                            ' "app=5".
                            If WMTSProvider.UrlFormat.Contains("#APPTYPE#") = True Then WMTSProvider.UrlFormat = WMTSProvider.UrlFormat.Replace("#APPTYPE#", AppType.ToString)
                            If WMTSProvider.UrlFormatOverlay.Contains("#APPTYPE#") = True Then WMTSProvider.UrlFormatOverlay = WMTSProvider.UrlFormatOverlay.Replace("#APPTYPE#", AppType.ToString)

                            If _MapProviders.ContainsKey(GUID_WMTS) = True Then _MapProviders.Remove(GUID_WMTS)
                            _MapProviders.Add(GUID_WMTS, WMTSProvider)

                            ' The metadata EPSG is derived from the Proj4 text through
                            ' GetEPSGFromProj4String rather than read from a column.
                            EPSG = CoordinateSystems.GetEPSGFromProj4String(NZ(Row("Proj4"), "").ToString)
                            MapProviderData = New udtMapProviderData
                            MapProviderData.GroupName = "WMTS: " & GetBundeslandName(NZ(Row("Bundesland"), 0))
                            MapProviderData.Caption = Caption
                            MapProviderData.EPSG = EPSG
                            If _MapProvidersData.ContainsKey(GUID_WMTS) = True Then _MapProvidersData.Remove(GUID_WMTS)
                            _MapProvidersData.Add(GUID_WMTS, MapProviderData)

                        ' Type 2 rows become plain OSMProvider entries with only a URL format;
                        ' they always go into the fixed group "andere WebTile-Karten" and are
                        ' reported as EPSG 3857.
                        Case 2
                            GroupName = "andere WebTile-Karten"
                            OSMProvider = New OSMProvider(GUID_WMTS, Caption)
                            OSMProvider.UrlFormat = NZ(Row("UrlFormat"), "").ToString
                            If _MapProviders.ContainsKey(GUID_WMTS) = True Then _MapProviders.Remove(GUID_WMTS)
                            _MapProviders.Add(GUID_WMTS, OSMProvider)
                            MapProviderData = New udtMapProviderData
                            MapProviderData.GroupName = GroupName
                            MapProviderData.Caption = Caption
                            MapProviderData.EPSG = 3857
                            If _MapProvidersData.ContainsKey(GUID_WMTS) = True Then _MapProvidersData.Remove(GUID_WMTS)
                            _MapProvidersData.Add(GUID_WMTS, MapProviderData)
                    End Select
                Next
            End If
        End If

        ' XML files are read after the database, so a file whose GUID matches a database row is
        ' skipped.
        If Directory.Exists(XMLFilesFolder) = True Then
            FS = New clsFileSearch(XMLFilesFolder, "*.*", "*")
            FS.IsSearchInSubDirectorys = True
            ' Subdirectories are searched too; only files ending in .mwtsx are returned.
            FS.Search(New System.IO.DirectoryInfo(XMLFilesFolder), "*.mwtsx")
            For Each File As FileInfo In FS.Files
                XMLDocument = New XmlDocument
                XMLDocument.Load(File.FullName)
                Node = XMLDocument.DocumentElement
                ' The root element name is compared case-insensitively with "WMTSData";
                ' XmlDocument.Load raises an exception for a file that is not well-formed XML, and
                ' that exception is not caught here.
                If Node.Name.Trim.ToLower <> "WMTSData".ToLower Then Continue For
                GUID_WMTS = GetXMLChildValue(Node, "GUID_WMTS")
                If IsGUID(GUID_WMTS) = False Then Continue For
                If ExistsProvider(GUID_WMTS) = True Then Continue For
                Caption = GetXMLChildValue(Node, "Caption")
                ' A blank caption falls back to the file name without its extension.
                If Caption.Trim = "" Then Caption = Path.GetFileNameWithoutExtension(File.FullName)
                LayerType = 1
                ' ScaleDenominator is used here as a temporary holder for the ID_LayerType text
                ' before it is reset for the scale list below; a missing or non-numeric value
                ' leaves the layer type at 1.
                ScaleDenominator = NZ(GetXMLChildValue(Node, "ID_LayerType"), "1").ToString
                If IsNumber(ScaleDenominator.Trim) = True Then LayerType = ScaleDenominator.Trim
                Select Case LayerType
                    Case 1, 3

                        ' All bounds and origin values are reset per file, so a child element that
                        ' is missing or not numeric leaves 0, not a value from the previous file.
                        TopLeftY = 0
                        BottomRightY = 0
                        TopLeftX = 0
                        BottomRightX = 0
                        TopLeftLon = 0
                        TopLeftLat = 0
                        If IsNumber(GetXMLChildValue(Node, "MinLatitude")) = True Then TopLeftY = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(GetXMLChildValue(Node, "MinLatitude"), 0))
                        If IsNumber(GetXMLChildValue(Node, "MaxLatitude")) = True Then BottomRightY = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(GetXMLChildValue(Node, "MaxLatitude"), 0))
                        If IsNumber(GetXMLChildValue(Node, "MinLongitude")) = True Then TopLeftX = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(GetXMLChildValue(Node, "MinLongitude"), 0))
                        If IsNumber(GetXMLChildValue(Node, "MaxLongitude")) = True Then BottomRightX = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(GetXMLChildValue(Node, "MaxLongitude"), 0))
                        If IsNumber(GetXMLChildValue(Node, "OriginX")) = True Then TopLeftLon = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(GetXMLChildValue(Node, "OriginX"), 0))
                        If IsNumber(GetXMLChildValue(Node, "OriginY")) = True Then TopLeftLat = BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(GetXMLChildValue(Node, "OriginY"), 0))

                        Scales = Nothing
                        ScaleDenominator = NZ(GetXMLChildValue(Node, "ScaleDenominator"), "").ToString
                        If ScaleDenominator.Trim <> "" Then
                            sScaleDenominator = ScaleDenominator.Split("|")
                            ReDim Scales(sScaleDenominator.Length - 1)
                            For i As Integer = 0 To sScaleDenominator.Length - 1
                                Scales(i) = BaseClasses.clsGlobalFunctions.CDbl_DE(sScaleDenominator(i))
                            Next
                        End If

                        Sizes = Nothing
                        MatrixSize = NZ(GetXMLChildValue(Node, "MatrixSize"), "").ToString
                        If MatrixSize.Trim <> "" Then
                            MatrixSizeTemp = MatrixSize.Split("|")
                            ReDim Sizes(MatrixSizeTemp.Length - 1)
                            For i As Integer = 0 To MatrixSizeTemp.Length - 1
                                MatrixSize = MatrixSizeTemp(i)
                                MatrixSizeValues = MatrixSize.Split(",")
                                Size = New GSize(CInt(MatrixSizeValues(0)), CInt(MatrixSizeValues(1)))
                                Sizes(i) = Size
                            Next
                        End If

                        WMTSProvider = New WMTSProvider(GUID_WMTS, Caption)
                        With WMTSProvider
                            .InvertedAxisY = NZ(GetXMLChildValue(Node, "InvertedAxisY"), 0)
                            .Area = RectLatLng.FromLTRB(TopLeftX, BottomRightY, BottomRightX, TopLeftY)
                            ' MaxZoom and MinZoom default to 18 and 0, and file values replace
                            ' them only when IsNumber accepts the text.
                            .MaxZoom = 18
                            .MinZoom = 0
                            If IsNumber(GetXMLChildValue(Node, "MaxZoom")) = True Then .MaxZoom = CInt(GetXMLChildValue(Node, "MaxZoom"))
                            If IsNumber(GetXMLChildValue(Node, "MinZoom")) = True Then .MinZoom = GetXMLChildValue(Node, "MinZoom")
                            .Proj4 = GetXMLChildValue(Node, "Proj4")
                            .ScaleDenominator = Scales
                            .MatrixSize = Sizes
                            .MinLatitude = TopLeftY
                            .MaxLatitude = BottomRightY
                            .MinLongitude = TopLeftX
                            .MaxLongitude = BottomRightX
                            .OriginX = TopLeftLon
                            .OriginY = TopLeftLat
                            .UrlFormat = GetXMLChildValue(Node, "UrlFormat")
                            ' The auth type is only set from numeric text; otherwise the provider
                            ' keeps its own default. Tile size is not read from the file, so the
                            ' provider keeps its default tile size.
                            If IsNumber(GetXMLChildValue(Node, "ID_AuthType")) = True Then .AuthType = GetXMLChildValue(Node, "ID_AuthType")
                            .Username = GetXMLChildValue(Node, "Username")
                            .Password = GetXMLChildValue(Node, "Password")
                            .Copyright = GetXMLChildValue(Node, "Copyright")
                            .Area = New RectLatLng(.MaxLatitude, .MinLongitude, .MaxLongitude - .MinLongitude, .MaxLatitude - .MinLatitude)
                        End With

                        ' A blank or missing UrlFormatOverlay leaves the provider's existing value
                        ' unchanged.
                        If LayerType = 3 Then
                            If GetXMLChildValue(Node, "UrlFormatOverlay").Trim <> "" Then WMTSProvider.UrlFormatOverlay = GetXMLChildValue(Node, "UrlFormatOverlay").Trim
                        End If

                        If WMTSProvider.UrlFormat.Contains("#APPTYPE#") = True Then WMTSProvider.UrlFormat = WMTSProvider.UrlFormat.Replace("#APPTYPE#", AppType.ToString)
                        If WMTSProvider.UrlFormatOverlay.Contains("#APPTYPE#") = True Then WMTSProvider.UrlFormatOverlay = WMTSProvider.UrlFormatOverlay.Replace("#APPTYPE#", AppType.ToString)


                        If _MapProviders.ContainsKey(GUID_WMTS) = True Then _MapProviders.Remove(GUID_WMTS)
                        _MapProviders.Add(GUID_WMTS, WMTSProvider)

                        ' As with database rows, the EPSG code comes from the Proj4 text.
                        EPSG = CoordinateSystems.GetEPSGFromProj4String(GetXMLChildValue(Node, "Proj4"))

                        ' Bundesland defaults to 20016 when the element is missing or not numeric,
                        ' so such files still get a "WMTS: " group name.
                        Bundesland = 20016
                        If IsNumber(GetXMLChildValue(Node, "Bundesland")) = True Then Bundesland = GetXMLChildValue(Node, "Bundesland")

                        MapProviderData = New udtMapProviderData
                        MapProviderData.GroupName = "WMTS: " & GetBundeslandName(Bundesland)
                        MapProviderData.Caption = Caption
                        MapProviderData.EPSG = EPSG
                        If _MapProvidersData.ContainsKey(GUID_WMTS) = True Then _MapProvidersData.Remove(GUID_WMTS)
                        _MapProvidersData.Add(GUID_WMTS, MapProviderData)

                    ' Unlike the database path, a type 2 file can set its own group through
                    ' GroupName; blank falls back to "andere WebTile-Karten".
                    Case 2
                        GroupName = GetXMLChildValue(Node, "GroupName")
                        If GroupName.Trim = "" Then GroupName = "andere WebTile-Karten"
                        OSMProvider = New OSMProvider(GUID_WMTS, Caption)
                        OSMProvider.UrlFormat = GetXMLChildValue(Node, "UrlFormat")
                        If _MapProviders.ContainsKey(GUID_WMTS) = True Then _MapProviders.Remove(GUID_WMTS)
                        _MapProviders.Add(GUID_WMTS, OSMProvider)
                        MapProviderData = New udtMapProviderData
                        MapProviderData.GroupName = GroupName
                        MapProviderData.Caption = Caption
                        MapProviderData.EPSG = 3857
                        If _MapProvidersData.ContainsKey(GUID_WMTS) = True Then _MapProvidersData.Remove(GUID_WMTS)
                        _MapProvidersData.Add(GUID_WMTS, MapProviderData)
                End Select
            Next
            FS = Nothing

        End If

        ' Local tile sources are read last: each file with the .maptiles extension, then each
        ' immediate subdirectory, becomes a MapTilesOSMProvider in the "MapTiles" group with EPSG
        ' 3857.
        If Directory.Exists(MapTilesFolder) = True Then
            MapTilesDirectory = New DirectoryInfo(MapTilesFolder)

            ' Only the top level of MapTilesFolder is scanned for files; the extension comparison
            ' ignores case and surrounding spaces.
            For Each MapTilesFile In MapTilesDirectory.GetFiles
                MapTileExt = MapTilesFile.Extension.Trim.ToLower
                Select Case MapTileExt
                    Case ".maptiles"
                        MapTileProvider = New MapTilesOSMProvider(MapTilesFile.FullName.Trim, "")

                        ' The GUID comes from the provider's own Id, so a file is skipped if its
                        ' Id is not a valid GUID or an entry with that Id already exists.
                        GUID_WMTS = MapTileProvider.Id.ToString
                        If IsGUID(GUID_WMTS) = False Then Continue For
                        If ExistsProvider(GUID_WMTS) = True Then Continue For
                        ' Both dictionaries use the formatted Id as key; ExistsProvider formats
                        ' its argument as well, so the check above and this key agree.
                        _MapProviders.Add(FormatGUID_Std(MapTileProvider.Id.ToString), MapTileProvider)

                        MapProviderData = New udtMapProviderData
                        MapProviderData.GroupName = "MapTiles"
                        MapProviderData.Caption = MapTileProvider.Name
                        MapProviderData.EPSG = 3857
                        _MapProvidersData.Add(FormatGUID_Std(MapTileProvider.Id.ToString), MapProviderData)
                End Select
            Next
            ' The loop variable reuses MapTilesDirectory, which is safe because GetDirectories was
            ' evaluated on the folder before the first assignment.
            For Each MapTilesDirectory In MapTilesDirectory.GetDirectories
                MapTileProvider = New MapTilesOSMProvider("", MapTilesDirectory.FullName)

                GUID_WMTS = MapTileProvider.Id.ToString
                If IsGUID(GUID_WMTS) = False Then Continue For
                If ExistsProvider(GUID_WMTS) = True Then Continue For
                _MapProviders.Add(FormatGUID_Std(MapTileProvider.Id.ToString), MapTileProvider)

                MapProviderData = New udtMapProviderData
                MapProviderData.GroupName = "MapTiles"
                MapProviderData.Caption = MapTileProvider.Name
                MapProviderData.EPSG = 3857
                _MapProvidersData.Add(FormatGUID_Std(MapTileProvider.Id.ToString), MapProviderData)
            Next
        End If

        CoordinateSystems = Nothing
        Access = Nothing

        ' Only a DataSet that was actually loaded is disposed.
        If WMTS_DataSet IsNot Nothing Then
            WMTS_DataSet.Dispose()
            WMTS_DataSet = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Returns the metadata for a GUID, or an empty record with EPSG 0 when the GUID is unknown.
    ''' </summary>
    Public Function GetMapProviderData(ByVal GUID_Provider As String) As udtMapProviderData
        If _MapProvidersData.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return _MapProvidersData(FormatGUID_Std(GUID_Provider))
        Return GetNewMapProviderData("", "", 0)
    End Function

    ''' <summary>
    ''' Returns Nothing for an unknown GUID, so callers must check before using the result.
    ''' </summary>
    Public Function GetMapProvider(ByVal GUID_Provider As String) As GMap.NET.MapProviders.GMapProvider
        If _MapProviders.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return _MapProviders(FormatGUID_Std(GUID_Provider))
        Return Nothing
    End Function
    ''' <summary>
    ''' The name comes from the provider object itself, not from the caption stored in the metadata.
    ''' </summary>
    Public Function GetMapProviderName(ByVal GUID_Provider As String) As String
        If _MapProviders.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return GetMapProvider(GUID_Provider).Name
        Return ""
    End Function
    ''' <summary>
    ''' Presence is checked in _MapProviders but the caption is read from the metadata; if only the
    ''' provider exists, the not-found record gives an empty caption.
    ''' </summary>
    Public Function GetMapProviderCaption(ByVal GUID_Provider As String) As String
        If _MapProviders.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return GetMapProviderData(GUID_Provider).Caption
        Return ""
    End Function

    ''' <summary>
    ''' Falls back to 4326 when no metadata exists, unlike GetMapProviderData, which reports 0 for
    ''' unknown GUIDs.
    ''' </summary>
    Public Function GetMapProviderEPSG(ByVal GUID_Provider As String) As Integer
        If _MapProvidersData.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return GetMapProviderData(GUID_Provider).EPSG
        Return 4326
    End Function
    Public Function GetMapProviderGroupName(ByVal GUID_Provider As String) As String
        If _MapProvidersData.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return GetMapProviderData(GUID_Provider).GroupName
        Return ""
    End Function
    ''' <summary>
    ''' A positive value from MaxZoom for the GUID's enum value takes precedence, then the
    ''' provider's own MaxZoom if it has one; otherwise 18 is returned.
    ''' </summary>
    Public Function GetMapProviderMaxZoom(ByVal GUID_Provider As String) As Integer
        If MaxZoom(GetEnumFromGUID(GUID_Provider)) > 0 Then Return MaxZoom(GetEnumFromGUID(GUID_Provider))
        If _MapProviders.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then
            If GetMapProvider(GUID_Provider).MaxZoom.HasValue = True Then Return GetMapProvider(GUID_Provider).MaxZoom.Value
        End If

        Return 18
    End Function
    ''' <summary>
    ''' Same order as GetMapProviderMaxZoom, but a provider MinZoom of 0 is not accepted, so the
    ''' result is 1 when neither source gives a positive value.
    ''' </summary>
    Public Function GetMapProviderMinZoom(ByVal GUID_Provider As String) As Integer
        If MinZoom(GetEnumFromGUID(GUID_Provider)) > 0 Then Return MinZoom(GetEnumFromGUID(GUID_Provider))
        If _MapProviders.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then
            If GetMapProvider(GUID_Provider).MinZoom > 0 Then Return GetMapProvider(GUID_Provider).MinZoom
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Presence is judged only by _MapProviders; every add path in this class uses this to skip
    ''' GUIDs that are already registered.
    ''' </summary>
    Public Function ExistsProvider(ByVal GUID_Provider As String) As Boolean
        If _MapProviders.ContainsKey(FormatGUID_Std(GUID_Provider)) = True Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Builds a list keyed and sorted by caption, optionally limited to one group and leaving out
    ''' excluded GUIDs. Equal captions get a numbered suffix so none is lost: three providers
    ''' captioned "Topo" become "Topo", "Topo (2)" and "Topo (3)", in dictionary order.
    ''' </summary>
    Public Function GetMapProvidersSorted(Optional ByVal GroupName As String = "", Optional ExcludeProviders As List(Of String) = Nothing) As SortedList(Of String, GMap.NET.MapProviders.GMapProvider)
        Dim ProviderList As New SortedList(Of String, GMap.NET.MapProviders.GMapProvider)
        Dim i As Integer
        Dim Caption As String
        Dim Caption2 As String
        For Each Key1 As String In _MapProviders.Keys
            ' Group names are compared after trimming both sides; an empty GroupName argument
            ' keeps every group.
            If GroupName.Trim <> "" AndAlso GetMapProviderGroupName(Key1).Trim <> GroupName.Trim Then Continue For

            ' Exclusion uses GUID_Equal rather than plain string equality, so the excluded GUIDs
            ' need not be in the stored format.
            If ExcludeProviders IsNot Nothing Then
                Dim IsExcluded As Boolean = False
                For Each Provider As String In ExcludeProviders
                    If GUID_Equal(Provider, Key1) Then IsExcluded = True
                Next
                If IsExcluded = True Then Continue For
            End If

            Caption = GetMapProviderCaption(Key1)
            ' The suffix search starts at 2 and counts up until a free key is found; the suffix is
            ' added to the trimmed caption.
            If ProviderList.ContainsKey(Caption) = True Then
                i = 1
                Do
                    i += 1
                    Caption2 = Caption.Trim & " (" & i & ")"
                Loop While ProviderList.ContainsKey(Caption2) = True
                Caption = Caption2
            End If
            ProviderList.Add(Caption, _MapProviders(Key1))
        Next
        Return ProviderList
    End Function

    ''' <summary>
    ''' Collects the distinct trimmed group names, each stored as both key and value, so the list is
    ''' sorted by name.
    ''' </summary>
    Public Function GetMapProviderGroupsSorted(Optional ExcludeProviders As List(Of String) = Nothing) As SortedList(Of String, String)
        Dim ProviderList As New SortedList(Of String, String)
        Dim GroupName As String
        For Each GUID_Provider As String In _MapProviders.Keys
            GroupName = GetMapProviderGroupName(GUID_Provider)
            ' A group already listed is skipped before the exclusion check, so a group is included
            ' as soon as any one of its providers is not excluded.
            If ProviderList.ContainsKey(GroupName.Trim) = True Then Continue For

            ' GUID_Equal compares each excluded GUID with the provider key, as in
            ' GetMapProvidersSorted.
            If ExcludeProviders IsNot Nothing Then
                Dim IsExcluded As Boolean = False
                For Each Provider As String In ExcludeProviders
                    If GUID_Equal(Provider, GUID_Provider) Then IsExcluded = True
                Next
                If IsExcluded = True Then Continue For
            End If

            ProviderList.Add(GroupName.Trim, GroupName.Trim)
        Next
        Return ProviderList
    End Function

End Class
