' Exposes the map control's settings as properties. Most of them either wrap private backing
' fields or store values in registry settings scoped by _AppTitle and cRegistryName. The setters
' for the cache locations and the proxy also push the new value into each GMapTileLayer already on
' the map, so loaded tile layers pick it up directly. The projection getters call
' CheckMapProjectionData before reading _MapProjectionData, and the EPSG setter is blocked while
' tile, tour or WMS layers are loaded. The mode and selection properties derive their answers from
' MapModus, layer keys and the map's layers.
Imports System.IO
Imports System.ComponentModel

Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports DotSpatial.Projections
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

#Region "Felder"


#Region "Windows-Control"

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses in this partial class can bind to the events of
    ''' these objects.
    ''' </summary>
    Private WithEvents _ContextMenu As System.Windows.Forms.ContextMenuStrip

    Private WithEvents _ToolManager As ToolManager
    Private WithEvents _Layout As LayoutForm

#End Region

#End Region
#Region "Eigenschaften"
#Region "Map"
    Public Property CanUseProjectionOnTheFly As Boolean
        Get
            Return _CanUseProjectionOnTheFly
        End Get
        Set
            _CanUseProjectionOnTheFly = Value

            ' Disabling switches ProjectionModeDefine from On to Off, and does nothing if it is
            ' already Off. Enabling never switches it back on.
            If Not _CanUseProjectionOnTheFly And (Map.ProjectionModeDefine = ActionMode.On) Then Map.ProjectionModeDefine = ActionMode.Off
        End Set
    End Property
    Public Property HereMapAppCode As String
        Get
            Return _HereMapAppCode
        End Get
        Set
            _HereMapAppCode = Value
        End Set
    End Property
    Public Property HereMapAppID As String
        Get
            Return _HereMapAppID
        End Get
        Set
            _HereMapAppID = Value
        End Set
    End Property

    Public Property BingAPIKey As String
        Get
            Return _BingMapsApiKey
        End Get

        Set
            _BingMapsApiKey = Value
        End Set
    End Property


    Public Property ExcludeGMapMaps As List(Of String)
        Get
            Return _ExcludeGMapMaps
        End Get
        Set
            _ExcludeGMapMaps = Value
        End Set
    End Property
    Public ReadOnly Property IsEditingFeature As Boolean
        Get
            ' True only in EditFeature mode with a feature index of zero or more; a negative
            ' _MapEditFeatureIndex means no feature is being edited.
            If Not MapModus = eMapModus.EditFeature Then Return False
            If _MapEditFeatureIndex < 0 Then Return False

            Return True
        End Get
    End Property
    Public ReadOnly Property IsAddingFeature As Boolean
        Get
            ' The three draw modes fall through the empty Case to the layer key check below; any
            ' other mode returns False at once.
            Select Case MapModus
                Case Map_Control.eMapModus.DrawPoint, Map_Control.eMapModus.DrawLine, Map_Control.eMapModus.DrawPolygon
                Case Else
                    Return False
            End Select

            ' A draw mode without a digitization layer key does not count as adding a feature.
            If _DigitizationLayerKey = "" Then Return False

            Return True
        End Get
    End Property
    Public Property DataTableMode() As eDataTableMode
        Get
            Return _DataTableMode
        End Get
        Set(value As eDataTableMode)
            _DataTableMode = value
        End Set
    End Property

    ''' <summary>
    ''' Connection String für den gewünschte SQL-Server, um GMap-Daten zwischenzuspeichern
    ''' </summary>
    <Browsable(False)>
    Public Property GMap_ServerCacheConnectionString As String
        Get
            ' Read from the form settings in the registry; an empty string is returned when
            ' nothing has been stored.
            Return Reg.Get34uFormSetting(_AppTitle, cRegistryName, "ServerCacheConnectionString", "")
        End Get
        Set(value As String)
            ' Trim is called on value, so value must not be Nothing; the trimmed text is stored,
            ' while the layers receive value as passed.
            Reg.Save34uFormSetting(_AppTitle, cRegistryName, "ServerCacheConnectionString", value.Trim())

            ' Only layers in Map.Layers that are GMapTileLayer get the new connection string; all
            ' others are skipped.
            For Each aktLayer In Me.Map.Layers
                If TypeOf aktLayer Is GMapTileLayer Then CType(aktLayer, GMapTileLayer).ServerCacheConnectionString = value
            Next
        End Set
    End Property

    ''' <summary>
    ''' Verzeichnis für den File-Cache von GMaps
    ''' </summary>
    <Browsable(False)>
    Public Property GMap_FileCacheFolder As String
        Get
            Return Reg.Get34uFormSetting(_AppTitle, cRegistryName, "FileCacheFolder", "")
        End Get
        Set(value As String)
            Reg.Save34uFormSetting(_AppTitle, cRegistryName, "FileCacheFolder", value.Trim())

            For Each aktLayer In Me.Map.Layers
                If TypeOf aktLayer Is GMapTileLayer Then CType(aktLayer, GMapTileLayer).FileCacheFolder = value
            Next
        End Set
    End Property

#Region "Projection"

    Public ReadOnly Property CanChangeEPSG As Boolean
        Get
            ' Returns False as soon as any GMapTileLayer, TourExplorerLayer or WMSLayer is found;
            ' a map with no layers returns True.
            For Each aktLay In Me.Map.GetAllLayers
                If TypeOf aktLay Is GMapTileLayer Then Return False
                If TypeOf aktLay Is TourExplorerLayer Then Return False
                If TypeOf aktLay Is WMSLayer Then Return False
            Next

            Return True
        End Get
    End Property

    Public Property EPSG As Integer
        Get
            CheckMapProjectionData()

            Return _MapProjectionData.MapProjectionEPSG
        End Get
        Set

            ' While CanChangeEPSG is False, the assignment is ignored silently and no exception is
            ' raised.
            If Not Me.CanChangeEPSG Then Exit Property
            ' CoordSys is loaded from the EPSG code first, and only then is its ProjInfo handed to
            ' the map, so the two stay in step.
            CoordSys.FromEPSG(Value)

            Map.Projection = CoordSys.ProjInfo
        End Set
    End Property

    <Browsable(False)>
    Public ReadOnly Property ProjectionIsMetrisch As Boolean
        Get
            CheckMapProjectionData()
            Return _MapProjectionData.MapProjectionMetrisch
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ProjectionCaption As String
        Get
            CheckMapProjectionData()
            Return _MapProjectionData.MapProjectionCaption
        End Get
    End Property

    ''' <summary>
    ''' Proxy-Parameter zum Zugriff auf die Bings-Maps
    ''' </summary>
    <Browsable(False)>
    Public Property Proxy As clsProxyProperties
        Get
            ' These are the defaults when the registry holds nothing: proxy type 2, port 0, and an
            ' empty address, user and password.
            Dim Port$ = ""
            Dim PortNumber = 0
            Dim ProxyType = 2
            Dim Url$ = ""
            Dim UserName$ = ""
            Dim Password$ = ""

            ProxyType = Reg.Get34uAppSetting(_AppTitle, cRegistryName, "ProxyModus", 2)
            ' Address, port, user and password are stored Base64-encoded and decoded on read; the
            ' mode is stored as a plain integer.
            Url = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(Reg.Get34uAppSetting(_AppTitle, cRegistryName, "ProxyAdresse", ""))
            Port = Reg.Get34uAppSetting(_AppTitle, cRegistryName, "ProxyPort", 0)

            ' A stored "0" is the unencoded default and is not decoded. Any other value is decoded
            ' and becomes PortNumber only if IsNumber accepts it; otherwise the port stays 0.
            If Not Port.Trim = "0" Then

                Port = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(Port)

                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Port) Then PortNumber = CInt(Port)

            End If

            UserName = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(Reg.Get34uAppSetting(_AppTitle, cRegistryName, "ProxyUser", UserName))
            Password = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(Reg.Get34uAppSetting(_AppTitle, cRegistryName, "ProxyPassword", Password))


            ' A new object is built from the registry on every read, so changing its fields has no
            ' lasting effect; assign it back through the setter to store the change.
            Return New clsProxyProperties With {
                .Password = Password,
                .Port = PortNumber,
                .ProxyType = CType(ProxyType, eProxyType),
                .URL = Url,
                .UserName = UserName
            }
        End Get
        Set
            ' Mirrors the getter: the mode is written as an integer and every other field is
            ' written Base64-encoded, the port included.
            Reg.Save34uAppSetting(_AppTitle, cRegistryName, "ProxyModus", CInt(Value.ProxyType))
            Reg.Save34uAppSetting(_AppTitle, cRegistryName, "ProxyAdresse", NORNERIO.Standard.Components.clsGlobalFunctions.ToBase64(Value.URL))
            Reg.Save34uAppSetting(_AppTitle, cRegistryName, "ProxyPort", NORNERIO.Standard.Components.clsGlobalFunctions.ToBase64(Value.Port))
            Reg.Save34uAppSetting(_AppTitle, cRegistryName, "ProxyUser", NORNERIO.Standard.Components.clsGlobalFunctions.ToBase64(Value.UserName))
            Reg.Save34uAppSetting(_AppTitle, cRegistryName, "ProxyPassword", NORNERIO.Standard.Components.clsGlobalFunctions.ToBase64(Value.Password))

            ' Every GMapTileLayer returned by GetAllLayers receives the same proxy object.
            For Each aktLayer In Me.Map.GetAllLayers
                If TypeOf aktLayer Is GMapTileLayer Then CType(aktLayer, GMapTileLayer).Proxy = Value
            Next
        End Set
    End Property

#End Region

    <Browsable(False)>
    Public ReadOnly Property ProjectFileName() As String
        Get
            Return _ProjectFileName
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SelectionLayerKey As String
        Get
            Return _SelectionLayerKey
        End Get
    End Property

    Private ReadOnly Property UserDataFolder As String
        Get
            ' Starts from the parent of the Personal folder, appends two fixed subfolders and
            ' creates each one on demand. The result always ends with a backslash, ready for a
            ' file name to be appended.
            Dim Folder As String = ""

            Folder = New DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.Personal)).Parent.FullName

            ' The backslash check before each append keeps exactly one separator between the
            ' parts.
            If Not Folder.EndsWith("\") Then Folder &= "\"

            Folder &= "melrevik GmbH"

            If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)

            If Not Folder.EndsWith("\") Then Folder &= "\"

            Folder &= "DesktopGIS"

            If Not Directory.Exists(Folder) Then Directory.CreateDirectory(Folder)

            If Not Folder.EndsWith("\") Then Folder &= "\"

            Return Folder

        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SelectedLayerKey As String
        Get
            Dim aktLayer As ILayer

            ' The first selected layer in GetAllLayers order wins; an empty string is returned
            ' when no layer is selected.
            For Each aktLayer In Me.Map.GetAllLayers
                If aktLayer.IsSelected Then Return aktLayer.Key
            Next

            Return ""

        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property SelectionCountFeatures As Integer
        Get
            ' An empty key, a missing layer or a non-feature layer each return 0 before
            ' GetFeatureLayerByKey is called, so that call only ever sees a feature layer.
            If SelectionLayerKey.Trim = "" Then Return 0
            If Not LayerExists(SelectionLayerKey) Then Return 0
            If Not LayerIsFeatureLayer(SelectionLayerKey) Then Return 0

            Return GetFeatureLayerByKey(SelectionLayerKey).Selection.Count

        End Get
    End Property

    Public Property MapModus As eMapModus
        Get
            Return _MapModus
        End Get
        Set(value As eMapModus)

            ' Assigning the current mode is a no-op, so SetMapModus runs only when the mode
            ' actually changes.
            If value = MapModus Then Exit Property

            SetMapModus(value)

        End Set
    End Property

    Public Property SelectionColor As Drawing.Color
        Get
            Return _SelectionColor
        End Get
        Set(value As Drawing.Color)
            _SelectionColor = value

            ' The field is set first because SetSelectionSymbolizer runs afterwards; the data
            ' table is then given the same colour.
            SetSelectionSymbolizer()
            Me.Map_DataTable.SelectionColor = SelectionColor

        End Set
    End Property

    Public Property IdentifyColor As Drawing.Color
        Get
            Return _IdentifyColor
        End Get
        Set(value As Drawing.Color)
            _IdentifyColor = value
            ' The colour is stored before SetIdentifyLayers is re-run, so that call runs after the
            ' new value is in _IdentifyColor.
            SetIdentifyLayers(4.0R, 2.0R)

        End Set
    End Property
    <Browsable(False)>
    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)

            ' The title is forwarded to Map_DataTable and Map_Identify. It also scopes the
            ' registry reads and writes of the cache and proxy properties, so it needs to be set
            ' before those are used.
            _AppTitle = value

            Me.Map_DataTable.AppTitle = _AppTitle
            Me.Map_Identify.AppTitle = _AppTitle

        End Set
    End Property
#End Region
#End Region

End Class
