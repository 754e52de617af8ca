' A Windows Forms user control that wraps a GMapViewer and shows several kinds of data as map
' layers: observations from tblDaten, places with their geometries, geographic items, shape files,
' GeoPackage feature sets, WKT geometries and one test point projected into many coordinate
' systems. Most Add_* methods only queue keys or file paths in the private dictionaries;
' RefreshMap then drains those queues through Add_GUID_Objects, Add_Shape_Objects and
' Add_GeoPackage_Objects, rebuilds the layer submenu of the context menu and redraws the map.
' Add_Beobachtungen, Add_Geometry, Add_WKT and Add_PointForCoordSystems write to the viewer
' directly instead. Map clicks and identify results are shown in one of four info panels that
' share the first panel of KryptonSplitContainer. The Application property has to be set before
' almost anything else, because it runs InitControl and nearly every member reads _App; progress
' and cancellation are reported through events and the public CancelImport flag.
Imports System.ComponentModel
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class GMapMap

#Region "declarations"

    ''' <summary>
    ''' Section name for this control's registry settings (TraceLogEnabled, LastOpenGeoPackage,
    ''' LastOpenShapeFile). It is also passed to GMapViewer.SetApplication and used as the module
    ''' name in error log entries.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.GMapMap"

    ''' <summary>
    ''' Stays Nothing until the Application property is set. Nearly every method, property and event
    ''' handler reads members of it, so using the control before that assignment raises a
    ''' NullReferenceException.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Created lazily by the Beobachtungen property. InitControl sets it back to Nothing, so a new
    ''' application object also gets a new data helper; _Orte is not reset there.
    ''' </summary>
    Private _Beobachtungen As BaseClasses.clsBeobachtungen = Nothing
    Private _Orte As BaseClasses.clsOrte = Nothing
    Private _Control As New Standard.Components.clsControls

    ''' <summary>
    ''' Queue of observation GUIDs to load, keyed by the trimmed, lower-case layer key. Each list
    ''' holds standardized GUIDs without duplicates. Add_GUID_Daten fills it and Add_GUID_Objects
    ''' consumes and clears it. The comparer is the default case-sensitive one, which is why every
    ''' caller lower-cases the key.
    ''' </summary>
    Private _Layer_GUID_Daten As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Queue of place GUIDs. Add_Orte fills it under a freshly generated GUID key, and
    ''' Add_GUID_Objects clears it only at the very end, after the geographic items have been
    ''' loaded.
    ''' </summary>
    Private _Layer_GUID_Ort As New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Queue of geographic item IDs. Add_GeographicItems fills it under a new GUID key and
    ''' Add_GUID_Objects clears it.
    ''' </summary>
    Private _Layer_ID_GeographicItem As New Dictionary(Of String, List(Of Integer))
    ''' <summary>
    ''' Queued shape files: full path as chosen mapped to the bare file name, which later becomes
    ''' the layer caption. Because the comparer ignores case, the lower-cased lookups in
    ''' Add_ShapeFile and ClearOverlay still find a path stored with its original case.
    ''' </summary>
    Private _Layer_Shape_Files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Queued GeoPackage layers, keyed "&lt;path&gt;|&lt;feature name&gt;" and compared without
    ''' case. Add_GeoPackage fills it and Add_GeoPackage_Objects removes each entry as it loads it.
    ''' </summary>
    Private _Layer_GeoPackages As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private _Layer_WKT_Geometries As New Dictionary(Of String, String)
    ''' <summary>
    ''' Caption for each place layer queued by Add_Orte, under the same lower-case key as in
    ''' _Layer_GUID_Ort. Add_GUID_Objects reads it only when a layer holds more than one place.
    ''' </summary>
    Private _Layer_Caption As New Dictionary(Of String, String)

    Private _IsShowInfos As Boolean = True

    Private _Counter As Integer = 0

    ''' <summary>
    ''' Holds the geographic items table from the most recent map click, filled in
    ''' GMapViewer_MapClicked.
    ''' </summary>
    Private _DataTable_GeoItems As DataTable = Nothing
    ''' <summary>
    ''' Layer whose identify hits are classified against the database. An empty or blank value makes
    ''' the IdentifyLayerKey getter fall back to the first layer.
    ''' </summary>
    Private _IdentifyLayerKey As String = ""

    ''' <summary>
    ''' Declared WithEvents so that _ContextMenu_Opening can attach to the strip that
    ''' Create_ContextMenu assigns. A second call to InitControl replaces the strip, and the handler
    ''' moves to the new one.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    Private WithEvents _ContextMenuLayer As ContextMenuStrip = Nothing
    ''' <summary>
    ''' One properties dialog is created on first use and then reused for every layer.
    ''' </summary>
    Private WithEvents _frmLayerPropertys As frmMapLayerProperties = Nothing

#End Region

#Region "Ausgelöste Ereignisse"

    Public Event EditOrt(ByVal GUID_Ort As String)
    Public Event ShowBeobachtung(ByVal GUID_Daten As String)
    Public Event ShowInMap(ByVal GUID_Daten As String)
    Public Event MapRefreshed()
    ''' <summary>
    ''' StartProgress, ProgressStep, Progress and CloseProgress let the host drive its own progress
    ''' display. Loading loops raise ProgressStep once per item and then check CancelImport, which
    ''' the host sets to stop the load.
    ''' </summary>
    Public Event StartProgress(ByVal nMin As Single, ByVal nMax As Single, ByVal sArbeitsgang As String, ByVal IsCancelEnabled As Boolean)
    Public Event CloseProgress()
    Public Event Progress(ByVal nValue As Single)
    Public Event ProgressStep()
    Public Event RefreshButtons()
    Public Event ShowFFHData(ByVal ID_Art As Integer, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer)

#End Region

#Region "properties"

    ''' <summary>
    ''' Key of the layer whose identify hits are looked up in the database. If nothing was set, or
    ''' only whitespace was set, the getter returns the layer at the lowest position from MapLayers,
    ''' or "" when the map has no layers. Each fallback read builds a complete MapLayers snapshot.
    ''' </summary>
    Public Property IdentifyLayerKey() As String
        Get
            If _IdentifyLayerKey.Trim <> "" Then Return _IdentifyLayerKey
            If MapLayers.Count > 0 Then Return MapLayers.Layer(0).Key
            Return ""
        End Get
        Set(ByVal value As String)
            _IdentifyLayerKey = value
        End Set
    End Property

    ''' <summary>
    ''' Default indexer, so the host can write oMap("key") = False to toggle one overlay through the
    ''' viewer.
    ''' </summary>
    Default Public Property IsOverlayVisible(ByVal Key As String) As Boolean
        Get
            Return GMapViewer.IsOverlayVisible(Key)
        End Get
        Set(ByVal value As Boolean)
            GMapViewer.IsOverlayVisible(Key) = value
        End Set
    End Property


    Public Property IsShowKachelgrenzen() As Boolean
        Get
            Return GMapViewer.IsShowKachelgrenzen
        End Get
        Set(ByVal value As Boolean)
            GMapViewer.IsShowKachelgrenzen = value
        End Set
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property RasterFeaturesName() As String
        Get
            Return GMapViewer.RasterFeaturesName
        End Get
    End Property

    Public Property IsShowRaster() As Boolean
        Get
            Return GMapViewer.IsShowRaster
        End Get
        Set(ByVal value As Boolean)
            GMapViewer.IsShowRaster = value
        End Set
    End Property

    ''' <summary>
    ''' Counts the features of a layer by adding its markers, routes and polygons. For example, 3
    ''' points, 2 lines and 4 polygons give 9. If the viewer has no inner GMap overlay for the key,
    ''' the result is 0.
    ''' </summary>
    Public ReadOnly Property NumLayerFeatures(ByVal LayerKey As String) As Integer
        Get
            Dim n As Integer = 0
            If GMapViewer.Overlay(LayerKey).Overlay Is Nothing Then Return 0
            n += GMapViewer.Overlay(LayerKey).Overlay.Markers.Count
            n += GMapViewer.Overlay(LayerKey).Overlay.Routes.Count
            n += GMapViewer.Overlay(LayerKey).Overlay.Polygons.Count
            Return n
        End Get
    End Property

    ''' <summary>
    ''' Builds a new layer list ordered by drawing position. Overlays are first collected into a
    ''' SortedList keyed by position, so they come out in ascending order. For example, overlays at
    ''' positions 2, 0 and 1 are listed as 0, 1, 2. Overlays with a negative position are skipped,
    ''' and when two overlays share a position only the first one enumerated is kept. Any exception
    ''' is logged and the part of the list built so far is returned.
    ''' </summary>
    Public ReadOnly Property MapLayers() As BaseClasses.clsMapLayers
        Get
            Dim oMapLayers As BaseClasses.clsMapLayers = New BaseClasses.clsMapLayers
            Dim LayerPositions_Key As New SortedList(Of Integer, String)

            Try
                Dim sLayerKey As String = ""
                Dim nLayerPosition As Integer = 0

                For Each oLayer As Standard.GIS.clsGMapOverlay In GMapViewer.Overlays

                    sLayerKey = oLayer.LayerKey
                    nLayerPosition = GMapViewer.OverlayPosition(oLayer.LayerKey)

                    If nLayerPosition < 0 Then Continue For
                    If LayerPositions_Key.ContainsKey(nLayerPosition) Then Continue For
                    LayerPositions_Key.Add(nLayerPosition, sLayerKey)

                Next

                For Each LayerPosition As Integer In LayerPositions_Key.Keys

                    ' Caption, image and visibility are copied from the viewer overlay of that
                    ' key. GetLayerImage draws a fresh icon on every call.
                    oMapLayers.AddLayer(LayerPositions_Key(LayerPosition), LayerProperties(LayerPositions_Key(LayerPosition)).Caption)
                    oMapLayers.Layer(LayerPositions_Key(LayerPosition)).Image = GetLayerImage(LayerPositions_Key(LayerPosition))
                    oMapLayers.Layer(LayerPositions_Key(LayerPosition)).IsVisible = LayerProperties(LayerPositions_Key(LayerPosition)).IsVisible

                Next


            Catch ex As Exception
                _App.AddErrorLog(ex.Message, cRegistryName, "GMapMap", "MapLayers", 0, 0, "", False)
            End Try


            Return oMapLayers
        End Get
    End Property


    Public Property ToolBarVisible As Boolean
        Get
            Return GMapViewer.ToolBarVisible
        End Get
        Set(value As Boolean)
            GMapViewer.ToolBarVisible = value
        End Set
    End Property

    ''' <summary>
    ''' A blank key returns False, or is ignored when setting, without touching the viewer. The same
    ''' guard is used by the other key-based properties below.
    ''' </summary>
    Public Property LayerVisible(ByVal LayerKey As String) As Boolean
        Get
            If LayerKey.Trim = "" Then Return False
            Return GMapViewer.Overlay(LayerKey).IsVisible
        End Get
        Set(ByVal value As Boolean)
            If LayerKey.Trim = "" Then Return
            GMapViewer.Overlay(LayerKey).IsVisible = value
        End Set
    End Property

    Public Property IsShowCenterPoints(ByVal LayerKey As String) As Boolean
        Get
            If LayerKey.Trim = "" Then Return False
            Return GMapViewer.Overlay(LayerKey).IsShowCenterPoints
        End Get
        Set(ByVal value As Boolean)
            If LayerKey.Trim = "" Then Return
            GMapViewer.Overlay(LayerKey).IsShowCenterPoints = value
        End Set
    End Property

    Public ReadOnly Property IsLabelFeatures(ByVal LayerKey As String) As Boolean
        Get
            If LayerKey.Trim = "" Then Return False
            Return GMapViewer.Overlay(LayerKey).IsLabelFeatures
        End Get
    End Property

    ''' <summary>
    ''' Returns the viewer's overlay object for the key. GetLayerImage, ShowLayerProperties and
    ''' ShowTable read styling and captions from it.
    ''' </summary>
    Public ReadOnly Property LayerProperties(ByVal LayerKey As String) As Standard.GIS.clsGMapOverlay
        Get
            Return GMapViewer.Overlay(LayerKey)
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates the observations data helper on first use, bound to the current _App.
    ''' </summary>
    Private ReadOnly Property Beobachtungen() As BaseClasses.clsBeobachtungen
        Get
            If _Beobachtungen Is Nothing Then _Beobachtungen = New BaseClasses.clsBeobachtungen(_App)
            Return _Beobachtungen
        End Get
    End Property

    Private ReadOnly Property Orte() As BaseClasses.clsOrte
        Get
            If _Orte Is Nothing Then _Orte = New BaseClasses.clsOrte(_App)
            Return _Orte
        End Get
    End Property

    ''' <summary>
    ''' Reads the TraceLogEnabled setting from this control's registry section and treats a missing
    ''' value as 0, which converts to False.
    ''' </summary>
    Private ReadOnly Property TraceLogEnabled() As Boolean
        Get
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "TraceLogEnabled", 0))
        End Get
    End Property

    Private _LastErrorMessage As String = ""
    Public ReadOnly Property LastErrorMessage As String
        Get
            Return _LastErrorMessage
        End Get
    End Property


    ''' <summary>
    ''' A Nothing value is ignored. Every other assignment runs InitControl again, which rebinds the
    ''' child panels and rebuilds the context menu.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            If Value Is Nothing Then Return
            _App = Value
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Setting False collapses the info panel. Setting True does not expand it; the panel opens
    ''' again only through the identify and map click handlers.
    ''' </summary>
    Public Property IsShowInfos As Boolean
        Get
            Return _IsShowInfos
        End Get
        Set(ByVal Value As Boolean)
            If _IsShowInfos <> Value Then _IsShowInfos = Value
            If _IsShowInfos = False Then Me.KryptonSplitContainer.Panel1Collapsed = True
        End Set
    End Property

    Public Property MapFunction As Standard.GIS.GMapViewer.eMapFunction
        Get
            Return Me.GMapViewer.MapFunction
        End Get
        Set(value As Standard.GIS.GMapViewer.eMapFunction)
            Me.GMapViewer.MapFunction = value
        End Set
    End Property

    Public ReadOnly Property MapProvider() As GMap.NET.MapProviders.GMapProvider
        Get
            Return Me.GMapViewer.MapProvider
        End Get
    End Property


#End Region

#Region "Function"

    ''' <summary>
    ''' The four info panels are docked to fill the same panel and start hidden, so the handlers
    ''' below show at most one of them at a time. The info panel and the place search panel both
    ''' start collapsed.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.GMapViewer.AllowDrop = True
        Me.KryptonSplitContainer.Panel1Collapsed = True
        Me.KryptonSplitContainerOrtssuche.Panel1Collapsed = True
        Me.Daten_Info.Dock = DockStyle.Fill
        Me.Ort_Info.Dock = DockStyle.Fill
        Me.Shape_Info.Dock = DockStyle.Fill
        Me.Punkt_Info.Dock = DockStyle.Fill

        Me.Daten_Info.Visible = False
        Me.Ort_Info.Visible = False
        Me.Shape_Info.Visible = False
        Me.Punkt_Info.Visible = False

    End Sub

    ''' <summary>
    ''' The child controls get _App before Create_ContextMenu runs, because the menu builder loads
    ''' its icons through _App. _Beobachtungen is cleared so it will be rebuilt against the current
    ''' application.
    ''' </summary>
    Public Sub InitControl()

        _Beobachtungen = Nothing

        Me.Daten_Info.Application = _App
        Me.Ort_Info.Application = _App
        Me.Shape_Info.Application = _App
        Me.Punkt_Info.Application = _App

        Me.GMapViewer.SetApplication(_App, cRegistryName)
        Me.GMapViewer.IsShowNoMapImage = False

        Me.SearchPlaces.Application = _App

        'Kontextmenü erstellen 
        Create_ContextMenu()

    End Sub

    Public Sub RefreshWMTSProvider()
        GMapViewer.RefreshWMTSProvider()
    End Sub

    Public Sub RefreshWMSServices()
        GMapViewer.RefreshWMSServices()
    End Sub

    Public Sub SavePicture()
        GMapViewer.SavePicture()
    End Sub

    Public Sub ZoomToGeometries()
        GMapViewer.ZoomToGeometries()
    End Sub

    Public Sub ZoomToLayer(LayerKey As String)
        GMapViewer.ZoomToLayer(LayerKey)
    End Sub

    ''' <summary>
    ''' Shows a layer's attribute table in a non-modal form owned by the main window. Nothing is
    ''' shown when the viewer returns no table or an empty one. The description uses "Element" for
    ''' exactly one row and "Elemente" otherwise, for example "12 Elemente".
    ''' </summary>
    Public Sub ShowTable(ByVal LayerKey As String)

        Dim oForm As Standard.Components.Forms.frmShowTable = New Standard.Components.Forms.frmShowTable
        Dim oDataTable As DataTable = GMapViewer.GetLayerDataTable(LayerKey)

        If oDataTable Is Nothing Then Exit Sub
        If oDataTable.Rows.Count = 0 Then Exit Sub

        With oForm
            .Text = Application.Version.AppTitle
            .Heading = GMapViewer.Overlay(LayerKey).Caption
            .ShowInTaskbar = False
            .Owner = Application.System.MainWindow
            .GridGroupingEx.SetDataSource(oDataTable, True, True)
        End With

        If oDataTable.Rows.Count = 1 Then
            oForm.Description = "1 Element"
        Else
            oForm.Description = oDataTable.Rows.Count & " Elemente"
        End If

        oForm.Show()

    End Sub

    Public Sub ZoomToProviderExtent()
        GMapViewer.ZoomToProviderExtent()
    End Sub

#End Region

#Region "Kontextmenü"

    ''' <summary>
    ''' Menu command codes, stored in each item's Tag. The 1xxx codes belong to fixed map items:
    ''' their Tag is the number itself, and their string form is also the item's name, which lets
    ''' _ContextMenu.Items(name) look them up. The 2xxx codes are per-layer commands whose Tag is
    ''' "&lt;code&gt;_&lt;LayerKey&gt;", for example "2003_Gebiete", and Menu_Clicked takes these
    ''' apart by prefix.
    ''' </summary>
    Private Const cMenu_Add_ShapeFile As Int32 = 1000
    Private Const cMenu_Show_Beobachtung As Int32 = 1001
    Private Const cMenu_Show_InMap As Int32 = 1003
    Private Const cMenu_Copy_Coords As Int32 = 1004
    Private Const cMenu_SaveMap As Int32 = 1007
    Private Const cMenu_Layer As Int32 = 1008
    Private Const cMenu_Layer_Seperator As Int32 = 1012
    Private Const cMenu_Add_ShapeFile_Seperator As Int32 = 1013
    Private Const cMenu_Copy_Coords_Seperator As Int32 = 1014
    Private Const cMenu_Add_GeoPackage As Int32 = 1015
    Private Const cMenu_ReloadMap As Int32 = 1016
    Private Const cMenu_Add_WKT As Int32 = 1017
    Private Const cMenu_DownloadTiles As Int32 = 1018
    Private Const cMenu_DownloadTiles_Seperator As Int32 = 1019

    Private Const cMenu_Layer_Visible_On As Int32 = 2001
    Private Const cMenu_Layer_Visible_Off As Int32 = 2002
    Private Const cMenu_Layer_Remove As Int32 = 2003
    Private Const cMenu_Layer_Properties As Int32 = 2004
    Private Const cMenu_Layer_Top As Int32 = 2005
    Private Const cMenu_Layer_Up As Int32 = 2006
    Private Const cMenu_Layer_Down As Int32 = 2007
    Private Const cMenu_Layer_Bottom As Int32 = 2008

    ''' <summary>
    ''' Builds the fixed part of the map context menu. The "Kartenlayer" item starts empty and
    ''' RefreshMap fills it with one submenu per overlay. The unnamed separator before "Karte neu
    ''' laden" cannot be found by name, so _ContextMenu_Opening never hides it.
    ''' </summary>
    Private Sub Create_ContextMenu()

        'Kontextmenü für die Karte
        _ContextMenu = New ContextMenuStrip

        ' Table layout arranges the items in rows and columns instead of the standard vertical
        ' menu stack.
        _ContextMenu.LayoutStyle = ToolStripLayoutStyle.Table

        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Copy_Coords.ToString, "Koordinate kopieren (WKT)", cMenu_Copy_Coords, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.action_copy), "Kopiert die Koordinate an der aktuellen Maus-Position als WKT in die Zwischenablage.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _Control.AddToolStripSeparator(_ContextMenu, cMenu_Copy_Coords_Seperator.ToString, Nothing)

        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Add_ShapeFile.ToString, "Shape-Datei hinzufügen", cMenu_Add_ShapeFile, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.file_Selectionreccomended), "Shape-Datei hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Add_GeoPackage.ToString, "Geo-Package hinzufügen", cMenu_Add_GeoPackage, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.GeoPackage), "Geo-Package hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Add_WKT.ToString, "Geometrie hinzufügen (WKT)", cMenu_Add_WKT, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.GeoPackage), "Geometrie hinzufügen (WKT)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        _Control.AddToolStripSeparator(_ContextMenu, cMenu_Add_ShapeFile_Seperator.ToString, Nothing)

        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Layer.ToString, "Kartenlayer", cMenu_Layer, Nothing, "Kartenlayer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _Control.AddToolStripSeparator(_ContextMenu, cMenu_Layer_Seperator.ToString, Nothing)

        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Show_Beobachtung.ToString, "Beobachtung anzeigen", cMenu_Show_Beobachtung, Nothing, "Beobachtung anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_Show_InMap.ToString, "In Karte anzeigen", cMenu_Show_InMap, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Anzeigen_in_Karte), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        _Control.AddToolStripSeparator(_ContextMenu, "", Nothing)

        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_ReloadMap.ToString, "Karte neu laden", cMenu_ReloadMap, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Refresh), "Karte neu laden", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_SaveMap.ToString, "Karte speichern", cMenu_SaveMap, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.export), "Karte speichern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        _Control.AddToolStripSeparator(_ContextMenu, cMenu_DownloadTiles_Seperator.ToString, Nothing)

        _Control.AddToolStripMenuItem(_ContextMenu, cMenu_DownloadTiles.ToString, "Kartenkacheln in Cache laden", cMenu_DownloadTiles, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Verbindungen_Aktualisieren), "Kartenkacheln für den aktuellen Kartenausschnitt herunterladen und im Cache speichern.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

    End Sub

    ''' <summary>
    ''' If the layer has no label field yet, asks for one first. Labels are switched on afterwards
    ''' even if that dialog was cancelled or had no fields to offer.
    ''' </summary>
    Public Sub Add_LabelFeatures(ByVal LayerKey As String)
        If LayerKey.Trim = "" Then Exit Sub
        If GMapViewer.Overlay(LayerKey).LabelField.Trim = "" Then
            Set_LabelFieldFeatures(LayerKey)
        End If
        GMapViewer.Overlay(LayerKey).IsLabelFeatures = True
    End Sub

    ''' <summary>
    ''' Offers the layer's label data fields in a selection dialog. If the layer has no fields, no
    ''' dialog appears. Cancelling keeps the current label field, and OK stores the chosen value
    ''' trimmed.
    ''' </summary>
    Public Sub Set_LabelFieldFeatures(ByVal LayerKey As String)

        If LayerKey.Trim = "" Then Exit Sub

        Dim oForm As Standard.Components.Forms.frmInput = Nothing

        Dim FieldNames As List(Of String) = GMapViewer.Overlay(LayerKey).LabelDataFields
        If FieldNames.Count > 0 Then
            oForm = New Standard.Components.Forms.frmInput
            With oForm
                .Title = _App.Version.AppTitle
                .IsHeaderVisible = True
                .HeaderText = "Beschriftungsfeld auswählen"
                .Value = ""
                .Type = Standard.Controls.Eingabe.eType.Textbox
            End With

            For Each FieldName As String In FieldNames
                oForm.AddItem(FieldName, FieldName)
            Next

            If oForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                GMapViewer.Overlay(LayerKey).LabelField = oForm.Value.Trim
            End If
        End If


    End Sub

    Public Sub Remove_LabelFeatures(ByVal LayerKey As String)
        If LayerKey.Trim = "" Then Exit Sub
        GMapViewer.Overlay(LayerKey).IsLabelFeatures = False
    End Sub

#End Region

#Region "Ortssuche"

    ''' <summary>
    ''' The search panel's close request collapses only the search panel. The map and the info panel
    ''' stay as they are.
    ''' </summary>
    Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch
        Me.KryptonSplitContainerOrtssuche.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' A selected place is given in WGS84 longitude (x) and latitude (y), and the map zooms to it.
    ''' </summary>
    Private Sub SearchPlaces_OrtSelect(xWGS84 As Double, yWGS84 As Double) Handles SearchPlaces.OrtSelect
        GMapViewer.ZoomToPoint(xWGS84, yWGS84)
    End Sub

    ''' <summary>
    ''' Shows or hides the place search panel. Setting the current value again returns early,
    ''' without raising RefreshButtons. Showing the panel loads the search data first, under a wait
    ''' cursor on both the control and the map, and then restores each cursor to its previous value.
    ''' </summary>
    Public Property IsSearchPlacesVisible As Boolean
        Get
            Return Not Me.KryptonSplitContainerOrtssuche.Panel1Collapsed
        End Get
        Set(value As Boolean)
            If value = Me.IsSearchPlacesVisible Then Exit Property
            If value Then
                Dim CursorFormerState As Cursor = Cursor
                Dim CursorMapFormerState As Cursor = GMapViewer.Cursor
                Cursor = Cursors.WaitCursor
                GMapViewer.Cursor = Cursors.WaitCursor
                Me.SearchPlaces.LoadData()
                Me.KryptonSplitContainerOrtssuche.Panel1Collapsed = False
                Cursor = CursorFormerState
                GMapViewer.Cursor = CursorMapFormerState
            Else
                Me.KryptonSplitContainerOrtssuche.Panel1Collapsed = True
            End If
            RaiseEvent RefreshButtons()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Draws a 16 by 16 legend icon according to the layer's geometry type: the point symbol for
    ''' points, the layer image (or a plain fallback) scaled to 12 by 12 for mixed layers, a zigzag
    ''' in the line colour for lines, and a filled, outlined rectangle for polygons. Any other type
    ''' returns Nothing.
    ''' </summary>
    Private Function GetLayerImage(ByVal LayerKey As String) As Image

        Select Case GMapViewer.OverlayGeometryType(LayerKey)

            Case Standard.GIS.GMapViewer.eGeometrieTypes.Points
                Return _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.fundpunkt)

            Case Standard.GIS.GMapViewer.eGeometrieTypes.Mixed
                Dim oImage As Image = GMapViewer.Overlay(LayerKey).Image
                If oImage Is Nothing Then oImage = _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.einfarbig)
                Dim LayerImage As Image = New Bitmap(16, 16)

                Using g As Graphics = Graphics.FromImage(LayerImage)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.DrawImage(oImage, 3, 2, 12, 12)
                End Using

                Return LayerImage

            Case Standard.GIS.GMapViewer.eGeometrieTypes.Lines

                Dim LayerImage As Image = New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(LayerImage)
                    g.Clear(Color.White)
                    Using oPen As New Pen(LayerProperties(LayerKey).LineColor, 3)
                        g.DrawLine(oPen, New Point(1, 11), New Point(6, 4))
                        g.DrawLine(oPen, New Point(6, 4), New Point(9, 11))
                        g.DrawLine(oPen, New Point(9, 11), New Point(15, 4))
                    End Using
                End Using

                Return LayerImage

            Case Standard.GIS.GMapViewer.eGeometrieTypes.Polygons

                Dim LayerImage As Image = New Bitmap(16, 16)
                Dim ColorFill As Color
                ' Transparenz is a percentage that becomes the fill alpha. Values of 100 and above
                ' give alpha 0, values of 0 and below give 255, and values in between give 255 -
                ' CInt(255 * t / 100). For example, 75 gives 255 - CInt(191.25) = 255 - 191 = 64.
                If LayerProperties(LayerKey).Transparenz >= 100 Then
                    ColorFill = Color.FromArgb(0, LayerProperties(LayerKey).FillColor)
                ElseIf LayerProperties(LayerKey).Transparenz <= 0 Then
                    ColorFill = Color.FromArgb(255, LayerProperties(LayerKey).FillColor)
                Else
                    ColorFill = Color.FromArgb(255 - CInt(255 * (LayerProperties(LayerKey).Transparenz / 100)), LayerProperties(LayerKey).FillColor)
                End If

                Using g As Graphics = Graphics.FromImage(LayerImage)
                    g.Clear(Color.Transparent)
                    Using oBrush As New SolidBrush(ColorFill), oPen As New Pen(LayerProperties(LayerKey).LineColor, 2)
                        g.FillRectangle(oBrush, 1, 2, 14, 12)
                        g.DrawRectangle(oPen, 1, 2, 14, 12)
                    End Using
                End Using

                Return LayerImage

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Moves the layer to the given position in the viewer and raises MapRefreshed, so the host can
    ''' rebuild its layer list.
    ''' </summary>
    Public Sub SetLayerPositionIndex(ByVal LayerKey As String, ByVal NewPositionIndex As Integer)
        GMapViewer.MoveLayer(LayerKey, NewPositionIndex)
        RaiseEvent MapRefreshed()
    End Sub

    ''' <summary>
    ''' Opens the layer properties dialog modally. A blank key does nothing. Later calls point the
    ''' existing dialog at the new layer instead of creating a new one. The map is redrawn and
    ''' MapRefreshed is raised only when the dialog returns OK.
    ''' </summary>
    Public Sub ShowLayerProperties(ByVal LayerKey As String)

        If LayerKey.Trim = "" Then Exit Sub
        If _frmLayerPropertys Is Nothing Then
            _frmLayerPropertys = New frmMapLayerProperties(LayerProperties(LayerKey))
        Else
            _frmLayerPropertys.LayerPropertiesGMap = LayerProperties(LayerKey)
        End If

        If _frmLayerPropertys.ShowDialog = DialogResult.OK Then
            Me.GMapViewer.RefreshMap(False, False)
            RaiseEvent MapRefreshed()
        End If

    End Sub


    Public Sub SetMapProvider(ByVal oProvider As GMap.NET.MapProviders.GMapProvider)
        GMapViewer.SetMapProvider(oProvider)
    End Sub

#Region "Kontextmenü"

    ''' <summary>
    ''' Shared click handler for every context menu item. A numeric Tag selects one of the fixed map
    ''' commands. Any other Tag is read as "&lt;code&gt;_&lt;LayerKey&gt;" and compared by prefix
    ''' with the 2xxx layer codes. The submenu entries that RefreshMap tags "1008_&lt;key&gt;" match
    ''' none of those prefixes and do nothing.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)

        Dim objTagValue As Object = Nothing

        If TypeOf sender Is ToolStripMenuItem Then
            Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            objTagValue = menuItem.Tag
        End If

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(objTagValue) Then

            Select Case CInt(objTagValue)
                Case cMenu_Show_Beobachtung
                    ' LastItemTag is the tag the viewer keeps for the last map item. For
                    ' observation points that tag is GUID_Daten, and without one the command is
                    ' ignored.
                    If GMapViewer.LastItemTag Is Nothing Then Exit Sub
                    RaiseEvent ShowBeobachtung(GMapViewer.LastItemTag.ToString)
                Case cMenu_Copy_Coords
                    Dim PointLL = GMapViewer.LastPositionMouseDown
                    ' WKT puts longitude before latitude. Commas are replaced because a German
                    ' culture formats decimals with a comma. For example, 13,4 and 52,5 become
                    ' "POINT(13.4 52.5)".
                    Dim WKT = "POINT(" & PointLL.Lng.ToString.Replace(",", ".") & " " & PointLL.Lat.ToString.Replace(",", ".") & ")"
                    Clipboard.SetText(WKT)
                Case cMenu_Show_InMap
                    If GMapViewer.LastItemTag Is Nothing Then Exit Sub
                    ' ShowInMap is raised only if the tag exists as a GUID_Daten in tblDaten. Tags
                    ' of places or imported features find no row there, and the command is
                    ' ignored.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(GMapViewer.LastItemTag.ToString, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then Exit Sub
                    RaiseEvent ShowInMap(GMapViewer.LastItemTag.ToString)
                Case cMenu_SaveMap
                    GMapViewer.SavePicture()
                Case cMenu_ReloadMap
                    GMapViewer.RefreshMap(True, True)
                Case cMenu_Add_ShapeFile
                    ' An empty file name makes Add_ShapeFile and Add_GeoPackage show their file
                    ' dialogs. RefreshMap runs whatever they return, loads the queued files and
                    ' zooms to all geometries.
                    Add_ShapeFile("")
                    RefreshMap(True, True, False)
                Case cMenu_Add_GeoPackage
                    Add_GeoPackage("")
                    RefreshMap(True, True, False)
                Case cMenu_Add_WKT
                    Add_WKT()
                    RefreshMap(True, True, False)
                Case cMenu_DownloadTiles
                    DownloadTilesToCache()
            End Select


        Else

            If objTagValue.ToString.StartsWith(cMenu_Layer_Visible_On.ToString) Then

                ' The key is everything after the code and the underscore. For example,
                ' "2001_Layer A" has length 12, so Substring(5, 12 - 5) gives "Layer A".
                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Visible_On.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Visible_On.ToString.Length + 1))
                LayerVisible(sLayerKey) = True
                RefreshMap(False, True, False)

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Visible_Off.ToString) Then

                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Visible_Off.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Visible_Off.ToString.Length + 1))
                LayerVisible(sLayerKey) = False
                RefreshMap(False, True, False)

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Properties.ToString) Then

                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Properties.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Properties.ToString.Length + 1))
                ShowLayerProperties(sLayerKey)

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Remove.ToString) Then

                ' ClearOverlay closes the identify panel, drops any queued data for the key and
                ' removes the overlay. The redraw that follows also rebuilds the layer submenu
                ' without the removed layer.
                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Remove.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Remove.ToString.Length + 1))
                ClearOverlay(sLayerKey)
                RefreshMap(False, True, False)

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Top.ToString) Then

                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Top.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Top.ToString.Length + 1))
                GMapViewer.MoveLayer(sLayerKey, Standard.GIS.clsFunctions.eMoveLayer.Top)
                RaiseEvent MapRefreshed()

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Up.ToString) Then

                ' Every 2xxx code has four digits, so the prefix length of cMenu_Layer_Top gives
                ' the same offset for the Up, Down and Bottom tags.
                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Top.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Top.ToString.Length + 1))
                GMapViewer.MoveLayer(sLayerKey, Standard.GIS.clsFunctions.eMoveLayer.Up)
                RaiseEvent MapRefreshed()

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Down.ToString) Then

                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Top.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Top.ToString.Length + 1))
                GMapViewer.MoveLayer(sLayerKey, Standard.GIS.clsFunctions.eMoveLayer.Down)
                RaiseEvent MapRefreshed()

            ElseIf objTagValue.ToString.StartsWith(cMenu_Layer_Bottom.ToString) Then

                Dim sLayerKey As String = objTagValue.ToString.Substring(cMenu_Layer_Top.ToString.Length + 1, objTagValue.ToString.Length - (cMenu_Layer_Top.ToString.Length + 1))
                GMapViewer.MoveLayer(sLayerKey, Standard.GIS.clsFunctions.eMoveLayer.Bottom)
                RaiseEvent MapRefreshed()
            End If


        End If

    End Sub


    ''' <summary>
    ''' Pre-loads map tiles for the current view into the tile cache, up to a chosen maximum zoom
    ''' level. The view bounds are taken before the dialog opens. The offered levels run from the
    ''' current zoom to the provider's MaxZoom, or to 17 if the provider sets none. For example,
    ''' zoom 12 with MaxZoom 19 offers 12 to 19, and the current zoom is preselected. If the current
    ''' zoom is already above the maximum, the list is empty.
    ''' </summary>
    Private Sub DownloadTilesToCache()

        Dim oBounds As GMap.NET.RectLatLng = GMapViewer.ViewArea
        Dim oForm As Standard.Components.Forms.frmInput = New Standard.Components.Forms.frmInput()

        With oForm
            .Title = _App.Version.AppTitle
            .IsHeaderVisible = True
            .HeaderText = "Maximale Zoomstufe"
            .Type = Standard.Controls.Eingabe.eType.Textbox
            .IsSorted = False
        End With

        Dim ZoomLevelMax As Integer = 17

        If GMapViewer.MapProvider.MaxZoom IsNot Nothing Then ZoomLevelMax = CInt(GMapViewer.MapProvider.MaxZoom)

        For i As Integer = GMapViewer.Zoom To ZoomLevelMax
            oForm.AddItem(i.ToString, "Zoomstufe " & i.ToString)
        Next

        oForm.Value = GMapViewer.Zoom.ToString()

        If Not oForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then Exit Sub
        ' TryParse writes the chosen level into ZoomLevelMax, so from here on that variable holds
        ' the user's choice rather than the provider maximum.
        If Not Integer.TryParse(oForm.Value, ZoomLevelMax) Then Exit Sub

        Dim tileCount As Long = GMapViewer.GetTileDownloadCount(oBounds, ZoomLevelMax, Nothing)
        ' The count covers every tile from the current view up to the chosen level. Anything above
        ' 5000 tiles is refused before any download starts.
        If tileCount > 5000 Then

            MessageBox.Show(
                "Der gewählte Ausschnitt enthält " & tileCount.ToString("N0") & " Kartenkacheln bis Zoomstufe " & ZoomLevelMax.ToString() & "." & Environment.NewLine &
                "Der Download wird abgebrochen, da maximal 5.000 Kacheln zulässig sind." & Environment.NewLine &
                "Bitte wählen Sie einen kleineren Ausschnitt oder eine niedrigere Zoomstufe.",
                _App.Version.AppTitle,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation
            )

            Return

        End If

        Dim oProgress As Standard.Components.Forms.frmProgress = New Standard.Components.Forms.frmProgress(False, Application.Version.AppTitle)
        With oProgress
            .Title = _App.Version.AppTitle
            .MinValue = 0
            ' The tile count is a Long, but the progress range is an Integer, so it is capped at
            ' Integer.MaxValue.
            .MaxValue = CInt(Math.Min(tileCount, Integer.MaxValue))
            .AllowCancel = True
            .IsShowPercent = True
            .IsWithMaster = False
            .InfoText = "Kartenkacheln werden geladen ..."
        End With
        oProgress.Show(Me.FindForm())
        Dim nOK As Long
        Try
            ' The progress form is handed to DownloadTiles, which gets it for updates and
            ' cancellation. nOK is the number of tiles reported as loaded into the cache. Only a
            ' WebException is caught here.
            nOK = GMapViewer.DownloadTiles(oBounds, ZoomLevelMax, Nothing, True, oProgress)
        Catch ex As System.Net.WebException
            oProgress.CloseProgress()
            MessageBox.Show(
                "Beim Laden der Kartenkacheln ist ein Fehler aufgetreten (404 – Kachel nicht gefunden)." & Environment.NewLine &
                "Möglicherweise unterstützt der gewählte Kartentyp diese Zoomstufe nicht." & Environment.NewLine &
                Environment.NewLine & ex.Message,
                _App.Version.AppTitle,
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation
                    )
            Return
        End Try
        oProgress.CloseProgress()

        MessageBox.Show(
            nOK.ToString("N0") & " von " & tileCount.ToString("N0") & " Kartenkacheln wurden neu in den Cache geladen.",
            _App.Version.AppTitle,
            MessageBoxButtons.OK,
            MessageBoxIcon.Information
        )

    End Sub
    ''' <summary>
    ''' Queues one observation for the layer; nothing is drawn until RefreshMap. The key is trimmed
    ''' and lower-cased, so "Layer1 " and "layer1" share a list, and a GUID already queued under
    ''' that key is not added again. The result is always True.
    ''' </summary>
    Public Function Add_GUID_Daten(ByVal LayerKey As String, ByVal GUID_Daten As String) As Boolean

        If Not _Layer_GUID_Daten.ContainsKey(LayerKey.Trim.ToLower) Then
            _Layer_GUID_Daten.Add(LayerKey.Trim.ToLower, New List(Of String))
        End If

        If Not _Layer_GUID_Daten(LayerKey.Trim.ToLower).Contains(FormatGUID_Std(GUID_Daten)) Then
            _Layer_GUID_Daten(LayerKey.Trim.ToLower).Add(FormatGUID_Std(GUID_Daten))
        End If

        Return True

    End Function

    ''' <summary>
    ''' Adds a place geometry in WGS84 (EPSG 4326), tagged with GUID_Ort and captioned "ID: name",
    ''' for example "17: Elbaue". A Nothing geometry is skipped but still counts as success. Hit
    ''' testing is switched on after each addition, so the place can be identified.
    ''' </summary>
    Private Function Add_Ort(ByVal LayerKey As String, ByVal GUID_Ort As String, ByVal ID_Ort As Integer, ByVal Geometry As NetTopologySuite.Geometries.Geometry, ByVal Ortsbezeichnung As String, ByVal RefreshMap As Boolean) As Boolean
        If Geometry Is Nothing Then Return True
        GMapViewer.AddGeometrie(LayerKey, Geometry, 4326, GUID_Ort, ID_Ort & ": " & Ortsbezeichnung)
        If RefreshMap Then GMapViewer.RefreshMap(False, False)
        GMapViewer.Overlay(LayerKey).IsHitTestEnabled = True
        Return True
    End Function

    ''' <summary>
    ''' The coordinate (0, 0) is treated as "no coordinates": such an observation is skipped and
    ''' True is returned.
    ''' </summary>
    Private Function Add_Beobachtung(ByVal LayerKey As String, ByVal GUID_Daten As String, ByVal xWGS84 As Double, ByVal yWGS84 As Double, Optional ToolTipText As String = "") As Boolean
        If xWGS84 = 0 AndAlso yWGS84 = 0 Then Return True
        GMapViewer.AddPoint(LayerKey, xWGS84, yWGS84, 4326, GUID_Daten, ToolTipText)
        Return True
    End Function

    ''' <summary>
    ''' Picks the species name in the form set by ArtDisplayModus and adds the point with the
    ''' tooltip "ID_Daten: name". A display mode not listed leaves the name empty, so the tooltip
    ''' becomes "ID_Daten: ".
    ''' </summary>
    Private Function Add_Beobachtung(ByVal LayerKey As String, ByVal oData As BaseClasses.clsBeobachtungData) As Boolean
        Dim sArtname As String = ""
        Select Case _App.Optionen.Options.ArtDisplayModus
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_BirdBase
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_BirdBase
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Deutsch
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Deutsch
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Wissenschaftlich
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_German
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_German
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Subgenus
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Subgenus
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Subgenus_Autor
            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                sArtname = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Wissenschaftlich_Autor
        End Select
        Return Add_Beobachtung(LayerKey, oData.GUID_Daten, oData.xWGS84, oData.yWGS84, oData.ID_Daten & ": " & sArtname)
    End Function

    ''' <summary>
    ''' Draws a list of observations directly, inside one BeginUpdate/EndUpdate pair, and reports
    ''' through nArt whether they all share one species. For example, species IDs 5, 5, 7 set ID_Art
    ''' to 0 at the third item, so nArt returns 0; 5, 5, 5 return 5; an empty list returns 0. The
    ''' result is False only when CancelImport stops the loop, because the Add_Beobachtung overload
    ''' it calls returns True every time.
    ''' </summary>
    Public Function Add_Beobachtungen(ByVal LayerKey As String, ByVal oData As List(Of BaseClasses.clsBeobachtungData), Optional ByRef nArt As Integer = 0) As Boolean

        Dim IsOK As Boolean = True
        Dim IsSingleArt As Boolean = True
        Dim ID_Art As Integer = 0
        Dim ID_ArtCheck As Integer
        Dim nCount As Integer = 0
        Dim sArtname As String = ""

        CancelImport = False
        RaiseEvent StartProgress(0, oData.Count, "Übertrage Beobachtungen... Bitte warten...", True)

        GMapViewer.BeginUpdate()

        For Each oDaten As BaseClasses.clsBeobachtungData In oData

            If IsSingleArt Then
                If nCount = 0 Then
                    ID_Art = oDaten.ID_Art
                Else
                    Select Case oDaten.ID_Art
                        Case ID_Art
                            ' OK alles in Ordnung
                        Case Else
                            ID_Art = 0
                            IsSingleArt = False
                    End Select
                End If
            End If

            nCount += 1

            ' Cancellation is checked after the item is counted but before it is drawn, so the
            ' item being processed when the flag is set is not added.
            If CancelImport Then
                IsOK = False
                Exit For
            End If

            RaiseEvent ProgressStep()

            Select Case _App.Optionen.Options.ArtDisplayModus
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_BirdBase
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_BirdBase
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_Deutsch
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_Deutsch
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_Wissenschaftlich
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_German
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_German
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_Subgenus
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_Subgenus
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_Subgenus_Autor
                Case BaseClasses.clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                    sArtname = _App.NetObjects.ArtData.ArtData(oDaten.ID_Art).Art_Wissenschaftlich_Autor
            End Select

            ' AndAlso means that once IsOK is False, no further points would be added.
            IsOK = IsOK AndAlso Add_Beobachtung(LayerKey, oDaten.GUID_Daten, oDaten.xWGS84, oDaten.yWGS84, oDaten.ID_Daten & ": " & sArtname)


        Next

        ' Hit testing is enabled only after all points are in, so the finished layer reacts to
        ' identify clicks. EndUpdate(False) then ends the batch.
        GMapViewer.Overlay(LayerKey).IsHitTestEnabled = True
        GMapViewer.EndUpdate(False)

        nArt = ID_Art

        Return IsOK

    End Function

#End Region

#Region "Layer"


    ''' <summary>
    ''' Asks for one multi-line WKT text in WGS84 and adds it to the fixed layer "#WKTItems#", so
    ''' every geometry added this way shares one layer. Cancel or empty text returns False. Text the
    ''' GIS helper cannot parse shows an error and returns False. Hit testing is switched off, so
    ''' these shapes never open the identify panels. The result is that of RefreshMap, and the menu
    ''' handler then runs RefreshMap once more.
    ''' </summary>
    Public Function Add_WKT() As Boolean

        Dim sWKT As String = ""
        Dim oWKTGeometry As NetTopologySuite.Geometries.Geometry
        Dim oForm As Standard.Components.Forms.frmInputExt
        oForm = New Standard.Components.Forms.frmInputExt(Application.Version.AppTitle, "Geometrie hinzufügen (WKT)", "")
        With oForm
            .Height = 300
            .IsShowCaption = False
            .IsShowHeader = True
            .IsMultiLine = True
            .HeaderText = "Geometrie hinzufügen (WKT, WGS84)"
        End With
        If oForm.ShowDialog <> DialogResult.OK Then Return False
        sWKT = oForm.Value.Trim
        If sWKT = "" Then Return False
        oWKTGeometry = _App.NetObjects.GISFunctions.WKTToGeometry(sWKT)
        If oWKTGeometry Is Nothing Then
            Application.ShowMsgBox_Error("Die Geometrie konnte nicht hinzugefügt werden.")
            Return False
        End If
        Add_Geometry("#WKTItems#", oWKTGeometry, 4326, "WKT-Geometrien")
        GMapViewer.Overlay("#WKTItems#").Caption = "WKT-Geometrien"
        GMapViewer.Overlay("#WKTItems#").IsHitTestEnabled = False
        GMapViewer.Overlay("#WKTItems#").Icon = RessourcenFiles.eIcons16.geometrie
        GMapViewer.Overlay("#WKTItems#").IconSize = RessourcenFiles.eFundpunkteSize.Size_14
        Return RefreshMap(True, False, False)

    End Function

    ''' <summary>
    ''' Queues the feature sets of a GeoPackage; loading happens in Add_GeoPackage_Objects. Without
    ''' a file name, the dialog starts in the folder of the last package opened, and the new path is
    ''' saved only after OK. Cancelling leaves the function through Exit Function, which returns
    ''' False.
    ''' </summary>
    Public Function Add_GeoPackage(Optional ByVal FileName As String = "") As Boolean

        Dim oDlg As New OpenFileDialog

        If FileName.Trim = "" Then
            With oDlg
                .Filter = "Geo-Packages (*.gpkg)|*.gpkg"
                .FilterIndex = 1
                FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenGeoPackage", "")
                If FileName <> "" Then
                    Dim oFile As IO.FileInfo = New IO.FileInfo(FileName)
                    FileName = oFile.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Geo-Package hinzufügen"
                .CheckPathExists = True
                .RestoreDirectory = True
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    FileName = .FileName
                Else
                    Exit Function
                End If

                If FileName = "" Then
                    Exit Function
                Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenGeoPackage", FileName)
                End If

            End With
        End If

        If Not IO.File.Exists(FileName) Then Return False

        ' The package is opened here only to list its feature sets and read their EPSG codes. It
        ' is disposed on every exit path below.
        Dim oGeoPackage As Standard.GIS.clsGeoPackage = New Standard.GIS.clsGeoPackage(FileName)
        Dim FeaturesNames As List(Of String) = oGeoPackage.GetFeatureSets


        If FeaturesNames.Count = 0 Then
            oGeoPackage.Dispose()
            oGeoPackage = Nothing
            Return False
        End If

        ' The loop runs backwards so that RemoveAt does not shift entries not yet checked. Feature
        ' sets already queued from the same file are dropped, so a file dropped twice does not add
        ' the same layers twice.
        For i As Integer = FeaturesNames.Count - 1 To 0 Step -1
            If _Layer_GeoPackages.ContainsKey(FileName.Trim.ToLower & "|" & FeaturesNames(i).Trim.ToLower) Then
                FeaturesNames.RemoveAt(i)
            End If
        Next

        If FeaturesNames.Count = 0 Then
            oGeoPackage.Dispose()
            oGeoPackage = Nothing
            Return False
        End If

        Dim oCoordSystem As Standard.GIS.clsCoordinateSystems = New Standard.GIS.clsCoordinateSystems
        Dim EPSG As Integer
        ' Despite its name, this set holds feature set names, not EPSG codes. It contains only
        ' sets whose EPSG is non-zero and known to clsCoordinateSystems, kept in sorted order.
        Dim EPSGsAvailable As SortedSet(Of String) = New SortedSet(Of String)

        For Each FeatureName As String In FeaturesNames
            EPSG = oGeoPackage.GetEPSG(FeatureName)
            If EPSG = 0 Then
                Continue For
            Else
                If oCoordSystem.IsKnownSystem(EPSG) Then EPSGsAvailable.Add(FeatureName.Trim)
            End If
        Next

        Select Case EPSGsAvailable.Count
            Case Is = 0
                oGeoPackage.Dispose()
                oGeoPackage = Nothing
                Return False
            Case Is = 1
                ' With one candidate, it is queued without asking. The key is the path as chosen
                ' and the lower-case feature name (keys compare without case), and the value is the
                ' file name only plus the feature name.
                _Layer_GeoPackages.Add(FileName.Trim & "|" & EPSGsAvailable(0).Trim.ToLower, IO.Path.GetFileName(FileName.Trim) & "|" & EPSGsAvailable(0).Trim)
            Case Else

                Dim oForm As New Standard.Components.Forms.frmInput
                With oForm
                    .IsHeaderVisible = True
                    .Text = Application.Version.AppTitle
                    .HeaderText = "Layer auswählen"
                    .Type = Standard.Controls.Eingabe.eType.Textbox
                    .ClearItems()
                End With
                ' "-" is a sentinel for "no choice" and is preselected. Cancelling, or confirming
                ' with it selected, disposes the package and returns False. Only one layer can be
                ' picked per call.
                oForm.AddItem("-", "- keine Auswahl -")
                For Each Layer As String In EPSGsAvailable
                    oForm.AddItem(FileName.Trim & "|" & Layer.Trim, Layer.Trim)
                Next
                oForm.Value = "-"

                If oForm.ShowDialog <> DialogResult.OK Then
                    oGeoPackage.Dispose()
                    oGeoPackage = Nothing
                    Return False
                End If

                If oForm.Value = "-" Then
                    oGeoPackage.Dispose()
                    oGeoPackage = Nothing
                    Return False
                End If


                ' The list values are "<path>|<layer>" in original case, the format the loader
                ' splits; the path must keep its case to be opened.
                _Layer_GeoPackages.Add(oForm.Value, oForm.Value)
        End Select


        oGeoPackage.Dispose()
        oGeoPackage = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Checks a shape file before queueing it: the file must exist, must not already be queued
    ''' (compared without case), must open, must contain rows and must have a .prj file that
    ''' resolves to a non-zero EPSG. Each failure returns False, and most of them show a message
    ''' first. On success only the path is queued; Add_Shape_Objects opens the file again to load
    ''' it.
    ''' </summary>
    Public Function Add_ShapeFile(Optional ByVal FileName As String = "") As Boolean

        Dim oDlg As New OpenFileDialog
        Dim oShape As DotSpatial.Data.Shapefile = Nothing

        If FileName.Trim = "" Then
            With oDlg
                .Filter = "ESRI-Shape-Dateien (*.shp)|*.shp"
                .FilterIndex = 1
                FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenShapeFile", "")
                If FileName <> "" Then
                    Dim oFile As IO.FileInfo = New IO.FileInfo(FileName)
                    FileName = oFile.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Shape-Datei hinzufügen"
                .CheckPathExists = True
                .RestoreDirectory = True
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    FileName = .FileName
                Else
                    Exit Function
                End If

                If FileName = "" Then
                    Exit Function
                Else
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenShapeFile", FileName)
                End If

            End With

        End If

        If Not IO.File.Exists(FileName) Then Return False
        If _Layer_Shape_Files.ContainsKey(FileName.Trim.ToLower) Then Return False

        oShape = Standard.GIS.clsFunctions.OpenShapeFile(FileName)

        If oShape Is Nothing Then
            MessageBox.Show("Die angegebene Shape-Datei kann nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If oShape.NumRows = 0 Then
            MessageBox.Show("Die angegebene Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            oShape.Close()
            oShape.Dispose()
            Return False
        End If

        Dim oCoordinateSystem As Standard.GIS.clsCoordinateSystem = New Standard.GIS.clsCoordinateSystem()
        ' The coordinate system is read from the .prj file that belongs to the shape file.
        oCoordinateSystem.FromESRIPRJFile(FileName)
        Dim CoordinateSystem As Integer = oCoordinateSystem.EPSG

        If CoordinateSystem = 0 Then

            oShape.Close()
            oShape.Dispose()
            MessageBox.Show("Das Referenzsystem konnte für die angegebene Shape-Datei nicht ermittelt werden." & vbNewLine &
                            "Bitte prüfen Sie, ob zu der angegebenen Shape-Datei eine *.prj Datei vorhanden ist.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation
             )

            Return False

        End If

        ' The path keeps its case because Add_Shape_Objects opens the file by this key. The value,
        ' the bare file name, becomes the layer caption.
        _Layer_Shape_Files.Add(FileName.Trim, IO.Path.GetFileName(FileName.Trim))

        If oShape Is Nothing Then
        Else
            oShape.Close()
        End If

        oShape?.Dispose()
        oShape = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Queues geographic item IDs under a new GUID layer key, one per call. Non-numeric entries are
    ''' skipped and duplicates are kept once. For example, {"12", "x", "12", "7"} gives [12, 7]. If
    ''' no entry is numeric, nothing is queued. The result is always True.
    ''' </summary>
    Public Function Add_GeographicItems(ByVal IDs_GeographicItems As List(Of String)) As Boolean

        Dim LayerKey As String = System.Guid.NewGuid.ToString

        For Each ID As String In IDs_GeographicItems
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) Then Continue For
            If Not _Layer_ID_GeographicItem.ContainsKey(LayerKey.Trim.ToLower) Then
                _Layer_ID_GeographicItem.Add(LayerKey.Trim.ToLower, New List(Of Integer))
            End If
            If Not _Layer_ID_GeographicItem(LayerKey.Trim.ToLower).Contains(CInt(ID)) Then
                _Layer_ID_GeographicItem(LayerKey.Trim.ToLower).Add(CInt(ID))
            End If
        Next

        Return True

    End Function

    Public Sub SelectOverlayLayers()
        GMapViewer.SelectOverlayLayers()
    End Sub

    ''' <summary>
    ''' Shows where one pair of numbers falls when read in each known coordinate system. (0, 0)
    ''' opens a dialog to enter x and y. The "#CoordSystems#" layer is cleared first, so only the
    ''' latest test point remains. Non-metric systems are used only when x is within ±180 and y
    ''' within ±90, so x = 400000 adds points for metric systems only.
    ''' </summary>
    Public Sub Add_PointForCoordSystems(Optional ByVal x As Double = 0, Optional ByVal y As Double = 0)

        If x = 0 AndAlso y = 0 Then
            Dim oForm = New frmKoordinate
            oForm.Application = _App
            If oForm.ShowDialog <> DialogResult.OK Then Exit Sub
            x = oForm.X
            y = oForm.Y
        End If

        ClearOverlay("#CoordSystems#")

        Dim oData As DataTable = New DataTable
        oData.Columns.Add("Bezeichnung", GetType(String))
        oData.Columns.Add("EPSG", GetType(Integer))
        oData.Columns.Add("PROJ4", GetType(String))
        oData.Columns.Add("X", GetType(Double))
        oData.Columns.Add("Y", GetType(Double))

        Dim values As Array = System.Enum.GetValues(GetType(Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems))

        For Each eCoordSys As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems In values

            If eCoordSys = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Continue For
            If Not _App.NetObjects.CoordSystems.IsMetrisch(eCoordSys) Then
                If x < -180 Then Continue For
                If x > 180 Then Continue For
                If y < -90 Then Continue For
                If y > 90 Then Continue For
            End If

            ' The row is the tag of the point, so an identify click shows the system name, EPSG,
            ' PROJ4 string and the raw x and y.
            Dim oDataRow As DataRow = oData.NewRow
            oDataRow("Bezeichnung") = _App.NetObjects.CoordSystems.GetName(eCoordSys)
            oDataRow("EPSG") = CInt(eCoordSys)
            oDataRow("PROJ4") = _App.NetObjects.CoordSystems.GetProj4String(eCoordSys)
            oDataRow("X") = x
            oDataRow("Y") = y

            Add_Geometry("#CoordSystems#", _App.NetObjects.CreatePoint(x, y), eCoordSys, oDataRow, _App.NetObjects.CoordSystems.GetName(eCoordSys))
        Next

        GMapViewer.Overlay("#CoordSystems#").Caption = "Koordinate (" & x & ", " & y & ")"
        GMapViewer.Overlay("#CoordSystems#").IsHitTestEnabled = True
        GMapViewer.Overlay("#CoordSystems#").Icon = RessourcenFiles.eIcons16.geometrie
        GMapViewer.Overlay("#CoordSystems#").IconSize = RessourcenFiles.eFundpunkteSize.Size_14
        RefreshMap(True, False, False)

    End Sub

    ''' <summary>
    ''' Takes the place GUIDs stored in the shared list under ItemsKey and clears that entry.
    ''' Entries that are not GUIDs are skipped. The rest are queued under a new layer key together
    ''' with the caption. An empty list returns True without queueing anything.
    ''' </summary>
    Public Function Add_Orte(ByVal ItemsKey As String, ByVal LayerCaption As String) As Boolean

        Dim IDs As List(Of String) = _App.NetObjects.ListOfItems.ListItems(ItemsKey)
        _App.NetObjects.ListOfItems.ClearItems(ItemsKey)

        If IDs.Count = 0 Then Return True

        Dim LayerKey As String = System.Guid.NewGuid.ToString

        For Each GUID_Ort As String In IDs
            If Not IsGUID(GUID_Ort) Then Continue For
            If Not _Layer_GUID_Ort.ContainsKey(LayerKey.Trim.ToLower) Then
                _Layer_GUID_Ort.Add(LayerKey.Trim.ToLower, New List(Of String))
            End If
            If Not _Layer_GUID_Ort(LayerKey.Trim.ToLower).Contains(FormatGUID_Std(GUID_Ort)) Then
                _Layer_GUID_Ort(LayerKey.Trim.ToLower).Add(FormatGUID_Std(GUID_Ort))
            End If
            If Not _Layer_Caption.ContainsKey(LayerKey.Trim.ToLower) Then
                _Layer_Caption.Add(LayerKey.Trim.ToLower, LayerCaption.Trim)
            Else
                _Layer_Caption(LayerKey.Trim.ToLower) = LayerCaption.Trim
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Passes a geometry to the viewer in its source EPSG, with an optional tag and name; a Nothing
    ''' geometry is ignored.
    ''' </summary>
    Public Sub Add_Geometry(ByVal LayerKey As String, ByVal oGeom As NetTopologySuite.Geometries.Geometry, ByVal EPSG As Integer, Optional ByVal Tag As Object = Nothing, Optional ByVal Name As String = "")
        If oGeom Is Nothing Then Exit Sub
        GMapViewer.AddGeometrie(LayerKey, oGeom, EPSG, Tag, Name)
    End Sub

#End Region

#Region "Geo-Packages laden"

    Private Function Add_GeoPackage_Objects(ByVal IsShowProgress As Boolean) As Boolean

        If CancelImport Then Return False

        Dim LayersAdd As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim Pos As String()

        ' Each GeoPackage key is "<path>|<feature name>". Anything that does
        ' not split into exactly two parts, or whose file no longer exists, is skipped and stays
        ' queued.
        For Each LayerKey As String In _Layer_GeoPackages.Keys
            Pos = LayerKey.Split("|")
            If Pos.Length <> 2 Then Continue For
            If Not IO.File.Exists(Pos(0)) Then Continue For
            LayersAdd.Add(LayerKey, _Layer_GeoPackages(LayerKey))
        Next

        GMapViewer.BeginUpdate()

        ' One package object is reused for every entry; setting FileName switches it to the next
        ' file.
        Dim oGeoPackage As Standard.GIS.clsGeoPackage = New Standard.GIS.clsGeoPackage
        Dim FileName As String
        Dim FeatureName As String
        Dim FeatureLayerName As String
        Dim oFeature As DotSpatial.Data.FeatureSet
        Dim EPSG As Integer

        For Each LayerKey As String In LayersAdd.Keys

            Pos = LayerKey.Split("|")
            If Pos.Length <> 2 Then Continue For
            _Layer_GeoPackages.Remove(LayerKey)

            FileName = Pos(0).Trim
            FeatureName = Pos(1).Trim
            oGeoPackage.FileName = FileName
            EPSG = oGeoPackage.GetEPSG(FeatureName)
            If EPSG = 0 Then Continue For
            FeatureLayerName = oGeoPackage.GetFeatureSetName(FeatureName)
            oFeature = oGeoPackage.GetFeatureSet(FeatureName, True, "")
            If oFeature Is Nothing Then Continue For
            For i As Integer = 0 To oFeature.Features.Count - 1
                ' The attribute row goes with each geometry as its tag, which is what the identify
                ' panel shows. The name looks like "Feature-ID: 42".
                Add_Geometry(IO.Path.GetFileName(FileName) & "|" & FeatureName, oFeature.GetFeature(i).Geometry, EPSG, oFeature.GetFeature(i).DataRow, "Feature-ID: " & oFeature.Features(i).Fid)
            Next
            ' Styling is set on the overlay after its features are in: a random line colour,
            ' Transparenz 75 (fill alpha 64, as in GetLayerImage) and the feature set name as
            ' caption.
            GMapViewer.Overlay(IO.Path.GetFileName(FileName) & "|" & FeatureName).LineColor = GetRandomLineColor()
            GMapViewer.Overlay(IO.Path.GetFileName(FileName) & "|" & FeatureName).Transparenz = 75
            GMapViewer.Overlay(IO.Path.GetFileName(FileName) & "|" & FeatureName).Caption = FeatureLayerName
        Next

        oGeoPackage.Dispose()
        oGeoPackage = Nothing

        GMapViewer.EndUpdate(False)

        Return True

    End Function

    ''' <summary>
    ''' Picks a random point symbol. Each call seeds a new Random with Environment.TickCount, so
    ''' calls within the same tick pick the same entry. Three symbols appear twice in the list of
    ''' 13, so each of them has a 2/13 chance and each other symbol 1/13.
    ''' </summary>
    Private Function GetRandomIconColor() As Standard.RessourcenFiles.eFundpunkte
        Dim IconColors As List(Of Standard.RessourcenFiles.eFundpunkte) = New List(Of Standard.RessourcenFiles.eFundpunkte)
        Dim RND As Random = New Random(Environment.TickCount)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.A_Dark_Blue)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.C_Dark_Grey)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.B_Light_Blue)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.E_Dark_Green)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.H_Light_Red)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.G_Dark_Red)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.F_Dark_Orange)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.K_Dark_Violett)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.I_Sachsen_Green)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.D_Light_Grey)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.G_Dark_Red)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.F_Dark_Orange)
        IconColors.Add(Standard.RessourcenFiles.eFundpunkte.K_Dark_Violett)
        Return IconColors(RND.Next(0, IconColors.Count))
    End Function


    ''' <summary>
    ''' Picks one of 12 fixed line colours with equal chance, seeded the same way as
    ''' GetRandomIconColor.
    ''' </summary>
    Private Function GetRandomLineColor() As Color
        Dim LineColors As List(Of Color) = New List(Of Color)
        Dim RND As Random = New Random(Environment.TickCount)
        LineColors.Add(Color.FromArgb(255, 102, 102))
        LineColors.Add(Color.FromArgb(255, 187, 51))
        LineColors.Add(Color.FromArgb(255, 153, 221))
        LineColors.Add(Color.FromArgb(255, 173, 51))
        LineColors.Add(Color.FromArgb(204, 204, 0))
        LineColors.Add(Color.FromArgb(102, 153, 0))
        LineColors.Add(Color.FromArgb(153, 153, 255))
        LineColors.Add(Color.FromArgb(51, 153, 255))
        LineColors.Add(Color.FromArgb(0, 204, 153))
        LineColors.Add(Color.FromArgb(77, 77, 255))
        LineColors.Add(Color.FromArgb(255, 51, 0))
        LineColors.Add(Color.FromArgb(153, 0, 255))
        Return LineColors(RND.Next(0, LineColors.Count))
    End Function

#End Region

#Region "Shape-Files laden"

    ''' <summary>
    ''' Loads every queued shape file that still exists; a missing file is skipped and stays queued.
    ''' As with GeoPackages, the keys are copied first so the queue can be changed inside the loop.
    ''' Each file is removed from the queue before it is loaded. The viewer layer key is the bare
    ''' file name and the caption is the queued value.
    ''' </summary>
    Private Function Add_Shape_Objects(ByVal IsShowProgress As Boolean) As Boolean

        If CancelImport Then Return False

        Dim LayersAdd As Dictionary(Of String, String) = New Dictionary(Of String, String)

        For Each LayerKey As String In _Layer_Shape_Files.Keys
            If Not IO.File.Exists(LayerKey) Then Continue For
            LayersAdd.Add(LayerKey, _Layer_Shape_Files(LayerKey))
        Next

        GMapViewer.BeginUpdate()

        For Each LayerKey As String In LayersAdd.Keys

            _Layer_Shape_Files.Remove(LayerKey)

            Dim oShape As DotSpatial.Data.Shapefile = Nothing

            Try

                oShape = Standard.GIS.clsFunctions.OpenShapeFile(LayerKey)

                ' Continue For inside Try still runs the Finally block, so the file is closed and
                ' disposed on these early exits too.
                If oShape Is Nothing Then Continue For
                If oShape.NumRows = 0 Then Continue For

                Dim oCoordinateSystem As Standard.GIS.clsCoordinateSystem = New Standard.GIS.clsCoordinateSystem()
                oCoordinateSystem.FromESRIPRJFile(LayerKey)
                Dim CoordinateSystem As Integer = oCoordinateSystem.EPSG

                If CoordinateSystem = 0 Then Continue For

                ' Each feature is added in the EPSG from the .prj file, with its attribute row as
                ' tag and "Feature-ID: n" as name.
                For i As Integer = 0 To oShape.Features.Count - 1

                    Add_Geometry(IO.Path.GetFileName(LayerKey), oShape.GetFeature(i).Geometry, CoordinateSystem, oShape.GetFeature(i).DataRow, "Feature-ID: " & oShape.GetFeature(i).Fid)

                Next

                GMapViewer.Overlay(IO.Path.GetFileName(LayerKey)).LineColor = GetRandomLineColor()
                GMapViewer.Overlay(IO.Path.GetFileName(LayerKey)).Transparenz = 75
                GMapViewer.Overlay(IO.Path.GetFileName(LayerKey)).Caption = LayersAdd(LayerKey)

            Catch ex As Exception
            Finally
                oShape?.Close()
                oShape?.Dispose()


            End Try

        Next

        GMapViewer.EndUpdate(False)

        Return True

    End Function
#End Region

#Region "GUID's/ID's laden"

    ''' <summary>
    ''' Loads the three database queues in order: observation points, then places, then geographic
    ''' items. Each queue is read in batches: formatted IDs are joined with commas, and a query runs
    ''' once the text is longer than MaxQueryLength or the layer's last ID has been added. For
    ''' example, with a limit of 100 and 40-character entries, the text reaches 40 + 1 + 40 + 1 + 40
    ''' = 122 after the third entry, so three IDs go into one query. A batch can therefore exceed
    ''' the limit by one entry.
    ''' </summary>
    Private Sub Add_GUID_Objects(ByVal IsShowProgress As Boolean)

        Dim oBuilder As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim oDS As DataSet
        Dim sArtname As String = ""

        Dim xWGS84 As Double
        Dim yWGS84 As Double

        Dim Geometrietyp As Integer
        Dim oGeometry As NetTopologySuite.Geometries.Geometry
        Dim Ortsbezeichnung As String

        Dim LayerKey As String = ""
        Dim GeometrietypMax As Integer = 0
        Dim LayersAdded As List(Of String) = New List(Of String)

        If CancelImport Then Exit Sub

        ' The progress range is the number of queued GUIDs across all layers. If the queue is
        ' empty, no progress is started.
        If IsShowProgress Then
            Dim nGUIDCount As Integer = 0
            For Each Layer As String In _Layer_GUID_Daten.Keys
                If _Layer_GUID_Daten(Layer).Count = 0 Then Continue For
                nGUIDCount += _Layer_GUID_Daten(Layer).Count
            Next
            If nGUIDCount > 0 Then
                RaiseEvent StartProgress(0, nGUIDCount, "Lade Beobachtungen... Bitte warten...", True)
            End If
        End If

        For Each Layer As String In _Layer_GUID_Daten.Keys

            If _Layer_GUID_Daten(Layer).Count = 0 Then Continue For

            For i As Integer = 0 To _Layer_GUID_Daten(Layer).Count - 1

                If IsShowProgress Then

                    RaiseEvent ProgressStep()
                    ' Exit For leaves only the loop over the current layer. Each later layer stops
                    ' at its first item because CancelImport stays set, and the method returns
                    ' after the observation queue has been cleared.
                    If CancelImport Then
                        RaiseEvent CloseProgress()
                        Exit For
                    End If

                End If

                If oBuilder.Length > 0 Then oBuilder.Append(",")
                oBuilder.Append(FormatGUID(_Layer_GUID_Daten(Layer)(i), _App.Database.OLEDBConnection, ",", True))

                If oBuilder.ToString.Length > _App.Database.MaxQueryLength Or i = _Layer_GUID_Daten(Layer).Count - 1 Then

                    ' The builder is cleared as soon as its text has been copied into the WHERE
                    ' clause, so the next batch starts empty.
                    Beobachtungen.DatasetTyp = BaseClasses.clsBeobachtungen.eDatasetTyp.tblDatenWithJoins
                    Beobachtungen.WhereClause = "tblDaten.GUID_Daten IN (" & oBuilder.ToString & ")"
                    oBuilder.Clear()

                    oDS = Beobachtungen.Dataset

                    For Each oDR As DataRow In oDS.Tables(0).Rows

                        Select Case _App.Optionen.Options.ArtDisplayModus
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_BirdBase
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_BirdBase
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Deutsch
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_Deutsch
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_Wissenschaftlich
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_German
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_German
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Subgenus
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_Subgenus
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_Subgenus_Autor
                            Case BaseClasses.clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                                sArtname = _App.NetObjects.ArtData.ArtData(CInt(NZ(oDR("ID_Art"), 0))).Art_Wissenschaftlich_Autor
                        End Select

                        ' Observation points go into the layer named by the queue key. The tooltip
                        ' is "name (ID_Daten)". Rows whose coordinates are both 0 are skipped by
                        ' Add_Beobachtung.
                        Add_Beobachtung(Layer, NZ(oDR("GUID_Daten"), "").ToString, Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(oDR("xWGS84"), 0)), Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(oDR("yWGS84"), 0)), sArtname & " (" & NZ(oDR("ID_Daten"), 0) & ")")

                    Next

                End If

            Next i

            LayersAdded.Add(Layer)

        Next

        _Layer_GUID_Daten.Clear()
        If CancelImport Then Exit Sub

        If IsShowProgress Then
            Dim nOrtCount As Integer = 0
            For Each Layer As String In _Layer_GUID_Ort.Keys
                If _Layer_GUID_Ort(Layer).Count = 0 Then Continue For
                nOrtCount += _Layer_GUID_Ort(Layer).Count
            Next
            If nOrtCount > 0 Then
                RaiseEvent StartProgress(0, nOrtCount, "Lade Orte... Bitte warten...", True)
            End If
        End If

        For Each Layer As String In _Layer_GUID_Ort.Keys

            If _Layer_GUID_Ort(Layer).Count = 0 Then Continue For

            GeometrietypMax = 0
            ' A place layer with several GUIDs gets one unique layer key from its caption, or
            ' "Orte und Gebiete" if it has none. A layer with a single place is named per row
            ' further down, after the place's own name.
            If _Layer_GUID_Ort(Layer).Count > 1 Then
                If Me._Layer_Caption.ContainsKey(Layer) Then
                    LayerKey = GMapViewer.GetUniqueLayerKey(_Layer_Caption(Layer), False)
                Else
                    LayerKey = GMapViewer.GetUniqueLayerKey("Orte und Gebiete", False)
                End If
            End If


            For i As Integer = 0 To _Layer_GUID_Ort(Layer).Count - 1

                If IsShowProgress Then

                    RaiseEvent ProgressStep()
                    If CancelImport Then
                        RaiseEvent CloseProgress()
                        Exit For
                    End If

                End If

                If oBuilder.Length > 0 Then oBuilder.Append(",")
                oBuilder.Append(FormatGUID(_Layer_GUID_Ort(Layer)(i), _App.Database.OLEDBConnection, ",", True))

                If oBuilder.ToString.Length > _App.Database.MaxQueryLength Or i = _Layer_GUID_Ort(Layer).Count - 1 Then

                    Orte.DatasetTyp = BaseClasses.clsOrte.eDatasetTyp.tblOrte
                    Orte.WhereClause = "GUID_Ort IN (" & oBuilder.ToString & ")"
                    Orte.IncludeGliederung = True
                    oBuilder.Clear()

                    oDS = Orte.Dataset

                    For Each oDR As DataRow In oDS.Tables(0).Rows
                        xWGS84 = 0
                        yWGS84 = 0
                        Geometrietyp = 0
                        oGeometry = Nothing
                        Ortsbezeichnung = ""
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oDR("xWGS84")) Then xWGS84 = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(oDR("xWGS84"), 0))
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oDR("yWGS84")) Then yWGS84 = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(oDR("yWGS84"), 0))
                        Geometrietyp = CInt(NZ(oDR("Geometrietyp"), 0))
                        Ortsbezeichnung = CStr(NZ(oDR("Ortsbezeichnung"), ""))

                        If Geometrietyp = 1 Then
                            oGeometry = _App.NetObjects.CreatePoint(xWGS84, yWGS84)
                        Else
                            ' Converting a Byte() with ToString gives its type name, never "", so
                            ' this test is False only when the column is DBNull and NZ returns "".
                            If NZ(oDR("WKB"), "").ToString.Trim <> "" Then
                                oGeometry = Standard.GIS.clsFunctions.BinaryToGeometry(CType(oDR("WKB"), Byte()))
                            Else
                                ' Without WKB, a point is made when either coordinate is non-zero.
                                ' A row with both coordinates at 0 has no geometry and is skipped.
                                If Not xWGS84 = 0 Or Not yWGS84 = 0 Then
                                    oGeometry = _App.NetObjects.CreatePoint(xWGS84, yWGS84)
                                End If
                            End If
                        End If

                        If oGeometry Is Nothing Then Continue For

                        If Geometrietyp > GeometrietypMax Then
                            GeometrietypMax = Geometrietyp
                        End If

                        If _Layer_GUID_Ort(Layer).Count = 1 Then
                            LayerKey = GMapViewer.GetUniqueLayerKey(Ortsbezeichnung, False)
                        End If

                        Add_Ort(LayerKey, NZ(oDR("GUID_Ort"), "").ToString, CInt(NZ(oDR("ID_Ort"), 0)), oGeometry, Ortsbezeichnung, False)

                        ' GeometrietypMax only increases within a layer and is reset for each
                        ' layer. Once a row with a type above 3 has been seen, the rest of that
                        ' layer is coloured red.
                        If GeometrietypMax <= 3 Then
                            GMapViewer.Overlay(LayerKey).LineColor = Color.Blue
                            GMapViewer.Overlay(LayerKey).FillColor = Color.Blue
                        Else
                            GMapViewer.Overlay(LayerKey).LineColor = Color.Red
                            GMapViewer.Overlay(LayerKey).FillColor = Color.Red
                        End If

                        ' Symbol, size, transparency and width are overlay settings, so they are
                        ' set again for every row; the random symbol picked for the last row is
                        ' the one that remains.
                        GMapViewer.Overlay(LayerKey).IconFundpunkt = GetRandomIconColor()
                        GMapViewer.Overlay(LayerKey).IconSize = RessourcenFiles.eFundpunkteSize.Size_10
                        GMapViewer.Overlay(LayerKey).Transparenz = 75
                        GMapViewer.Overlay(LayerKey).LineWidth = 2

                        If Not LayersAdded.Contains(LayerKey) Then LayersAdded.Add(LayerKey)

                    Next

                End If

            Next i

        Next

        If IsShowProgress Then
            Dim nOrtCount As Integer = 0
            For Each Layer As String In _Layer_ID_GeographicItem.Keys
                If _Layer_ID_GeographicItem(Layer).Count = 0 Then Continue For
                nOrtCount += _Layer_ID_GeographicItem(Layer).Count
            Next
            If nOrtCount > 0 Then
                RaiseEvent StartProgress(0, nOrtCount, "Lade Geographische Elemente... Bitte warten...", True)
            End If
        End If

        ' LayerKey is cleared only once, before this loop, so the key chosen for the first loaded
        ' row (its own name when that layer has one ID, otherwise "Geographische Elemente") is
        ' used for every row of this phase.
        LayerKey = ""

        For Each Layer As String In _Layer_ID_GeographicItem.Keys

            If _Layer_ID_GeographicItem(Layer).Count = 0 Then Continue For

            For i As Integer = 0 To _Layer_ID_GeographicItem(Layer).Count - 1

                If IsShowProgress Then

                    RaiseEvent ProgressStep()
                    If CancelImport Then
                        RaiseEvent CloseProgress()
                        Exit For
                    End If

                End If

                If oBuilder.Length > 0 Then oBuilder.Append(",")
                ' These IDs are integers and are joined as they are, without FormatGUID.
                oBuilder.Append(_Layer_ID_GeographicItem(Layer)(i).ToString)

                If oBuilder.ToString.Length > _App.Database.MaxQueryLength Or i = _Layer_ID_GeographicItem(Layer).Count - 1 Then

                    oDS = _App.Database.GetDataset("SELECT tblUserRefList.ItemValue AS Gruppe, WKT AS WKT, GeographicItem AS Bezeichnung FROM tblGeographicItems INNER JOIN tblUserRefList ON tblGeographicItems.ID_GeographicItemGroup=tblUserRefList.ID_URef WHERE ID_GeographicItem IN (" & oBuilder.ToString & ")")

                    For Each oDR As DataRow In oDS.Tables(0).Rows
                        oGeometry = Nothing
                        oGeometry = _App.NetObjects.GISFunctions.WKTToGeometry(CStr(NZ(oDR("WKT"), "")))
                        If oGeometry Is Nothing Then Continue For

                        If LayerKey.Trim = "" Then
                            If _Layer_ID_GeographicItem(Layer).Count = 1 Then
                                LayerKey = GMapViewer.GetUniqueLayerKey(CStr(NZ(oDR("Bezeichnung"), "")), False)
                            Else
                                LayerKey = GMapViewer.GetUniqueLayerKey("Geographische Elemente", False)
                            End If
                        End If

                        Add_Geometry(LayerKey, oGeometry, 4326, oDR, CStr(NZ(oDR("Bezeichnung"), "")))
                        ' The line colour is drawn at random for every row and the fill copies it,
                        ' so the layer ends up with the colour picked for the last row.
                        GMapViewer.Overlay(LayerKey).LineColor = GetRandomLineColor()
                        GMapViewer.Overlay(LayerKey).FillColor = GMapViewer.Overlay(LayerKey).LineColor
                        GMapViewer.Overlay(LayerKey).Transparenz = 75
                        GMapViewer.Overlay(LayerKey).LineWidth = 2
                        If Not LayersAdded.Contains(LayerKey) Then LayersAdded.Add(LayerKey)

                    Next

                    oBuilder.Clear()

                End If

            Next i

        Next

        _Layer_ID_GeographicItem.Clear()

        ' Hit testing is enabled on every layer this method added, so all of them react to
        ' identify clicks after the single redraw below.
        For Each Layer As String In LayersAdded
            GMapViewer.Overlay(Layer).IsHitTestEnabled = True
        Next

        GMapViewer.RefreshMap(False, False)

        ' Clearing the place queue only here, at the end, means a cancel during the observation
        ' phase, which returns early, leaves the queued places for the next refresh.
        ' _Layer_Caption is not cleared.
        _Layer_GUID_Ort.Clear()


    End Sub


#End Region

#Region "Löschen von Geometrien"

    ''' <summary>
    ''' Removes all overlays and clears the observation, place and shape file queues as well as the
    ''' identify layer key. Queued geographic items, GeoPackage layers and captions are left as they
    ''' are.
    ''' </summary>
    Public Sub ClearOverlays()
        _Layer_GUID_Daten.Clear()
        _Layer_GUID_Ort.Clear()
        _Layer_Shape_Files.Clear()
        _IdentifyLayerKey = ""
        GMapViewer.ClearOverlays()
    End Sub

    ''' <summary>
    ''' Closes the identify panel first, so it cannot keep showing items of the removed layer. The
    ''' key is trimmed and lower-cased both for the queue lookups and for the call to RemoveOverlay.
    ''' </summary>
    Public Sub ClearOverlay(ByVal LayerKey As String)

        CloseIdentify()

        If _Layer_GUID_Daten.ContainsKey(LayerKey.Trim.ToLower) Then
            _Layer_GUID_Daten.Remove(LayerKey.Trim.ToLower)
        End If
        If _Layer_GUID_Ort.ContainsKey(LayerKey.Trim.ToLower) Then
            _Layer_GUID_Ort.Remove(LayerKey.Trim.ToLower)
        End If
        If _Layer_Shape_Files.ContainsKey(LayerKey.Trim.ToLower) Then
            _Layer_Shape_Files.Remove(LayerKey.Trim.ToLower)
        End If

        GMapViewer.RemoveOverlay(LayerKey.Trim.ToLower)

    End Sub

#End Region

#Region "Laden aller Objekte"

    ''' <summary>
    ''' Public so that the host can stop a running load. RefreshMap and Add_Beobachtungen reset it
    ''' to False when they start, and the loaders check it between items.
    ''' </summary>
    Public CancelImport As Boolean

    ''' <summary>
    ''' Loads everything queued, in a fixed order: database GUIDs and IDs, then shape files, then
    ''' GeoPackages. It then rebuilds the "Kartenlayer" submenu from the current overlays, redraws,
    ''' and optionally zooms to all geometries. The Finally block runs on success and on failure, so
    ''' the cursor is always restored and CloseProgress and MapRefreshed are always raised. Errors
    ''' reach the caller wrapped in a new exception.
    ''' </summary>
    Public Function RefreshMap(ByVal ZoomToAll As Boolean, ByVal IsShowProgress As Boolean, ByVal DoReloadTiles As Boolean) As Boolean

        Try

            CancelImport = False

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents gives the message loop a chance to paint the wait cursor before the long
            ' load begins.
            System.Windows.Forms.Application.DoEvents()

            Add_GUID_Objects(IsShowProgress)
            Add_Shape_Objects(IsShowProgress)
            Add_GeoPackage_Objects(IsShowProgress)

            If _ContextMenu IsNot Nothing Then
                ' The layer item is found by its name, the string "1008", and its old submenu is
                ' cleared so that removed layers disappear.
                Dim ItemMenuLayer As ToolStripMenuItem = CType(_ContextMenu.Items(cMenu_Layer.ToString()), ToolStripMenuItem)
                ItemMenuLayer.DropDownItems.Clear()
                Dim NewItemMenu As ToolStripMenuItem = Nothing
                For Each Layer As Standard.GIS.clsGMapOverlay In GMapViewer.Overlays
                    'Menüeinträge für Menü "Layer ..."
                    NewItemMenu = _Control.AddToolStripMenuItem(ItemMenuLayer, cMenu_Layer.ToString() & "_" & Layer.LayerKey, Layer.LayerKey, CObj(cMenu_Layer.ToString() & "_" & Layer.LayerKey), Nothing, Layer.LayerKey, ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
                    AddContextMenuLayerItems(Layer.LayerKey, NewItemMenu)
                Next
            End If

            Me.GMapViewer.RefreshMap(False, DoReloadTiles)
            If ZoomToAll Then GMapViewer.ZoomToGeometries()

            Return True

        Catch ex As Exception
            ' Bei einem Fehler sollte jedenfalls sichergestellt sein, dass man per Klick auf die Zielscheibe zumindest noch
            ' die letzte zuvor definierte Position ansteuern kann, um die Ansicht wieder zu justieren. Um dies zu gewährleisten,
            ' wird eine Ausnahme ausgelöst, die von der aufrufenden Anwendung abgefangen wird.
            Throw New Exception("Die Aktualisierung der Karte war nicht erfolgreich.", ex)

        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            RaiseEvent CloseProgress()
            RaiseEvent MapRefreshed()
        End Try


    End Function

    ''' <summary>
    ''' Adds the per-layer commands under either a menu item or a context menu strip; if both are
    ''' given, the strip is used, and with neither nothing happens. Each Tag has the form
    ''' "&lt;code&gt;_&lt;LayerKey&gt;", which Menu_Clicked takes apart. The four move commands are
    ''' offered only when the map has more than one overlay.
    ''' </summary>
    Private Sub AddContextMenuLayerItems(ByVal LayerKey As String, Optional ByVal oItem_Layer As ToolStripMenuItem = Nothing, Optional ByVal oItem_Menu As ContextMenuStrip = Nothing)

        Dim oParentMenuItem As Object = Nothing

        If oItem_Layer IsNot Nothing Then oParentMenuItem = oItem_Layer
        If oItem_Menu IsNot Nothing Then oParentMenuItem = oItem_Menu
        If oParentMenuItem Is Nothing Then Exit Sub

        _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Visible_On.ToString & "_" & LayerKey, "Layer einschalten", cMenu_Layer_Visible_On.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
        _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Visible_Off.ToString & "_" & LayerKey, "Layer ausschalten", cMenu_Layer_Visible_Off.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))

        _Control.AddToolStripSeparator(oParentMenuItem)

        If GMapViewer.Overlays.Count > 1 Then
            _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Top.ToString & "_" & LayerKey, "Layer nach ganz oben", cMenu_Layer_Top.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Up.ToString & "_" & LayerKey, "Layer nach oben", cMenu_Layer_Up.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Down.ToString & "_" & LayerKey, "Layer nach unten", cMenu_Layer_Down.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Bottom.ToString & "_" & LayerKey, "Layer nach ganz unten", cMenu_Layer_Bottom.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
            _Control.AddToolStripSeparator(oParentMenuItem)
        End If

        _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Remove.ToString & "_" & LayerKey, "Layer entfernen", cMenu_Layer_Remove.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))
        _Control.AddToolStripSeparator(oParentMenuItem)
        _Control.AddToolStripMenuItem(oParentMenuItem, cMenu_Layer_Properties.ToString & "_" & LayerKey, "Eigenschaften", cMenu_Layer_Properties.ToString & "_" & LayerKey, Nothing, LayerKey, ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))

    End Sub


#End Region

    ''' <summary>
    ''' Closing the point info panel also removes the marker placed by GMapViewer_MapClicked.
    ''' </summary>
    Private Sub Punkt_Info_CloseForm() Handles Punkt_Info.CloseForm
        GMapViewer.ClearPointIcon()
        If Me.KryptonSplitContainer.Panel1Collapsed = False Then Me.KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    Private Sub Daten_Info_CloseForm() Handles Daten_Info.CloseForm
        GMapViewer.ClearSelection()
        If Me.KryptonSplitContainer.Panel1Collapsed = False Then Me.KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    Private Sub Ort_Info_CloseForm() Handles Ort_Info.CloseForm
        GMapViewer.ClearSelection()
        If Me.KryptonSplitContainer.Panel1Collapsed = False Then Me.KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Clears the map selection, hides the feature info panel and collapses the info area.
    ''' Ort_Info, Daten_Info and Punkt_Info keep their visibility, which the next identify or click
    ''' sets anyway.
    ''' </summary>
    Private Sub CloseIdentify()
        GMapViewer.ClearSelection()
        Me.Shape_Info.Visible = False
        If Me.KryptonSplitContainer.Panel1Collapsed = False Then Me.KryptonSplitContainer.Panel1Collapsed = True
    End Sub

    Private Sub Shape_Info_CloseForm() Handles Shape_Info.CloseForm
        CloseIdentify()
    End Sub

    Private Sub Daten_Info_ShowBeobachtung(ByVal GUID_Daten As String) Handles Daten_Info.ShowBeobachtung
        RaiseEvent ShowBeobachtung(GUID_Daten)
    End Sub

    ''' <summary>
    ''' A right-click shows the map context menu at the mouse position and sets Cancel, except in
    ''' MapClick mode, where nothing is done here. Other buttons are not handled.
    ''' </summary>
    Private Sub GMapViewer_MouseClicked(ByVal Button As MouseButtons, ByRef Cancel As Boolean) Handles GMapViewer.MouseClicked
        Select Case Button
            Case Windows.Forms.MouseButtons.Right
                Select Case GMapViewer.MapFunction
                    Case Standard.GIS.GMapViewer.eMapFunction.MapClick
                    Case Else
                        If _ContextMenu IsNot Nothing Then _ContextMenu.Show(MousePosition)
                        Cancel = True
                End Select
        End Select
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening

        ' Copying coordinates, adding files and the layer menu are shown only for application
        ' types ranked above Home.
        _ContextMenu.Items(cMenu_Copy_Coords.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home
        _ContextMenu.Items(cMenu_Copy_Coords_Seperator.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home
        _ContextMenu.Items(cMenu_Add_ShapeFile.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home
        _ContextMenu.Items(cMenu_Add_ShapeFile_Seperator.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home
        _ContextMenu.Items(cMenu_Add_GeoPackage.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home
        _ContextMenu.Items(cMenu_Layer.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home
        _ContextMenu.Items(cMenu_Layer_Seperator.ToString).Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Home

        ' Showing an observation and showing it in the map need a tag from the last map item. The
        ' layer menu needs at least one overlay.
        _ContextMenu.Items(cMenu_Show_Beobachtung.ToString).Enabled = Not GMapViewer.LastItemTag Is Nothing
        _ContextMenu.Items(cMenu_Show_InMap.ToString).Enabled = Not GMapViewer.LastItemTag Is Nothing
        _ContextMenu.Items(cMenu_Layer.ToString).Enabled = GMapViewer.Overlays.Count > 0

        'In der NORNERIO ist für die URL "https://opencache.statkart.no/gatekeeper/gk/gk.open_nib_utm33_wgs84.map?" nur die Kachelabfrage möglich, 
        'jedoch nicht das Laden der einzelnen Zoomstufen, sodass DownloadTilesToCache leider nicht genutzt werden kann. 
        'Um die Anwendung stabil zu halten, wird die Funktion 'DownloadTilesToCache' erst einmal versteckt
        _ContextMenu.Items(cMenu_DownloadTiles.ToString).Visible = Application.Version.Entwicklung
        _ContextMenu.Items(cMenu_DownloadTiles_Seperator.ToString).Visible = Application.Version.Entwicklung


    End Sub

    Private Sub Ort_Info_EditOrt(ByVal GUID_Ort As String) Handles Ort_Info.EditOrt
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Offers a copy drop only outside the Home type and only when at least one file is being
    ''' dragged. File extensions are not checked here; GMapViewer_DragDrop ignores unsupported
    ''' files. Any exception while reading the drag data refuses the drop.
    ''' </summary>
    Private Sub GMapViewer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GMapViewer.DragEnter
        Try
            If _App.Version.AppType = BaseClasses.clsEnums.eAppType.Home Then
                e.Effect = DragDropEffects.None
            Else
                If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                    e.Effect = DragDropEffects.None
                Else
                    Dim oData As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
                    If oData.Length < 1 Then
                        e.Effect = DragDropEffects.None
                    Else
                        e.Effect = DragDropEffects.Copy
                    End If
                End If
            End If
        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub

    ''' <summary>
    ''' Queues every dropped .shp and .gpkg file through the same checks as the menu commands, so a
    ''' GeoPackage with several layers still asks for one. All other files are ignored. If at least
    ''' one file was queued, a single RefreshMap loads them all and zooms to all geometries.
    ''' </summary>
    Private Sub GMapViewer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GMapViewer.DragDrop

        Dim oData As String()

        Dim bRefreshMap As Boolean = False

        If _App.Version.AppType = BaseClasses.clsEnums.eAppType.Home Then Exit Sub

        oData = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If oData.Length = 0 Then Exit Sub

        Dim arrLayers As List(Of String) = New List(Of String)

        For Each FileName As String In oData

            Select Case IO.Path.GetExtension(FileName).Trim.ToLower

                Case ".shp"
                    If Add_ShapeFile(FileName) Then bRefreshMap = True

                Case ".gpkg"
                    If Add_GeoPackage(FileName) Then bRefreshMap = True

            End Select

        Next

        If bRefreshMap Then RefreshMap(True, True, False)

    End Sub


    ''' <summary>
    ''' Sorts identify hits into places, observations and other features, then shows only the group
    ''' with the highest priority: places first, then observations, then features. Only hits on
    ''' IdentifyLayerKey are checked against the database, with a GUID in tblGeometrie meaning a
    ''' place and one in tblDaten meaning an observation. Hits from other layers are shown only if
    ''' they are "GetFeatureInfoItem" results. No hits at all closes the panel.
    ''' </summary>
    Private Sub GMapViewer_ItemsIdentify(ByVal Items As List(Of Standard.GIS.GMapViewer.udtIdentifyItem)) Handles GMapViewer.ItemsIdentify

        Dim ItemsOrt = New List(Of Standard.GIS.GMapViewer.udtIdentifyItem)
        Dim ItemsData = New List(Of Standard.GIS.GMapViewer.udtIdentifyItem)
        Dim ItemsShape = New List(Of Standard.GIS.GMapViewer.udtIdentifyItem)

        If Items.Count = 0 Then
            CloseIdentify()
            Exit Sub
        End If

        For Each oItem As Standard.GIS.GMapViewer.udtIdentifyItem In Items

            ' The IdentifyLayerKey getter is evaluated for each hit. When no key was set, it
            ' builds a full MapLayers snapshot every time.
            If oItem.LayerKey.Trim.ToLower = IdentifyLayerKey.Trim.ToLower Then

                If Not GUID_Empty(oItem.GUID) Then

                    ' A hit can be checked with two database counts, so the order matters: a GUID
                    ' found in tblGeometrie is never looked up in tblDaten.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Ort=" & FormatGUID(oItem.GUID, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        ItemsOrt.Add(oItem)
                        Continue For
                    End If

                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & FormatGUID(oItem.GUID, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        ItemsData.Add(oItem)
                        Continue For
                    End If

                End If

                ' Hits on the identify layer without a GUID, or whose GUID is in neither table,
                ' are shown as plain features.
                ItemsShape.Add(oItem)

            ElseIf oItem.Type = "GetFeatureInfoItem" Then
                ItemsShape.Add(oItem)
            End If

        Next

        If ItemsOrt.Count > 0 Then
            Me.Daten_Info.Visible = False
            Me.Shape_Info.Visible = False
            Me.Punkt_Info.Visible = False
            With Me.Ort_Info
                .Items = ItemsOrt
                .Visible = True
                .RefreshGrid()
            End With
            If Me.KryptonSplitContainer.Panel1Collapsed = True Then Me.KryptonSplitContainer.Panel1Collapsed = False
        ElseIf ItemsData.Count > 0 Then
            Me.Ort_Info.Visible = False
            Me.Shape_Info.Visible = False
            Me.Punkt_Info.Visible = False
            With Me.Daten_Info
                .Items = ItemsData
                .Visible = True
                .RefreshGrid()
            End With
            If Me.KryptonSplitContainer.Panel1Collapsed = True Then Me.KryptonSplitContainer.Panel1Collapsed = False
        ElseIf ItemsShape.Count > 0 Then
            Me.Ort_Info.Visible = False
            Me.Daten_Info.Visible = False
            Me.Punkt_Info.Visible = False
            With Me.Shape_Info
                .Items = ItemsShape
                .Visible = True
                .RefreshGrid()
            End With
            If Me.KryptonSplitContainer.Panel1Collapsed = True Then Me.KryptonSplitContainer.Panel1Collapsed = False
        Else
            CloseIdentify()
        End If

    End Sub

    ''' <summary>
    ''' Shared by all three item panels. The viewer is left with only the chosen item selected, or
    ''' with no selection when the item is Nothing, and then redraws.
    ''' </summary>
    Private Sub Shape_Info_ShowItem(ByVal oItem As Object) Handles Daten_Info.ShowItem, Shape_Info.ShowItem, Ort_Info.ShowItem
        GMapViewer.ClearSelection()
        If oItem IsNot Nothing Then GMapViewer.AddSelection(oItem)
        GMapViewer.RefreshMap(False, False)
    End Sub

    ''' <summary>
    ''' Fills the point info panel for a clicked map position: the point projected into coordinate
    ''' systems, the optional shape information and the geographic items found at the point. A
    ''' marker icon is then placed at the point. A click at exactly (0, 0) is ignored, after the
    ''' other info panels have already been hidden.
    ''' </summary>
    Private Sub GMapViewer_MapClicked(ByVal PointWGS84 As GMap.NET.PointLatLng) Handles GMapViewer.MapClicked
        Dim CoordsEPSG = New Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate)
        Dim GeoItemsAdmin As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim GeoItemsNatur As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim GeoItemsOther As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim ShapeInfo As String = ""

        Me.Daten_Info.Visible = False
        Me.Shape_Info.Visible = False
        Me.Ort_Info.Visible = False

        If PointWGS84.Lat = 0 AndAlso PointWGS84.Lng = 0 Then Exit Sub

        Dim values As Array = System.Enum.GetValues(GetType(Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems))

        For Each eCoordSys As Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems In values
            If eCoordSys = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt Then Continue For
            ' Systems for which HasDecimals returns True are left out of the projected list.
            If Application.NetObjects.CoordSystems.HasDecimals(eCoordSys) Then Continue For
            Dim x = PointWGS84.Lng
            Dim y = PointWGS84.Lat
            ' The projected values are stored from x and y after the call, so this relies on
            ' ProjectPoint updating them in place. If a projection fails, that system is left out
            ' of the list.
            If Application.NetObjects.Projection.ProjectPoint(x, y, CInt(Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84), CInt(eCoordSys)) Then
                CoordsEPSG.Add(CInt(eCoordSys), New NetTopologySuite.Geometries.Coordinate(x, y))
            End If
        Next

        If Application.Optionen.ViewControlSettings.IsShapeInformationen Then
            If Application.ShapeInfo.CanGetShapeInfo Then ShapeInfo = _App.ShapeInfo.GetShapeInfo(PointWGS84.Lng, PointWGS84.Lat, True)
        End If

        _DataTable_GeoItems = _App.GetGeographicItemsTable(PointWGS84.Lng, PointWGS84.Lat)
        For Each oDR As DataRow In _DataTable_GeoItems.Rows
            ' Items are grouped by ID_Group into administrative, natural region and other units.
            ' Within a group, only the first value for each Typ is kept.
            Select Case NZ(oDR("ID_Group"), 0)
                Case 1661 'Verwaltungsgliederung
                    If GeoItemsAdmin.ContainsKey(NZ(oDR("Typ"), "").ToString) Then Continue For
                    GeoItemsAdmin.Add(NZ(oDR("Typ"), "").ToString, NZ(oDR("Wert"), "").ToString)
                Case 1660 'Naturräumliche Gliederung
                    If GeoItemsNatur.ContainsKey(NZ(oDR("Typ"), "").ToString) Then Continue For
                    GeoItemsNatur.Add(NZ(oDR("Typ"), "").ToString, NZ(oDR("Wert"), "").ToString)
                Case Else
                    If GeoItemsOther.ContainsKey(NZ(oDR("Typ"), "").ToString) Then Continue For
                    GeoItemsOther.Add(NZ(oDR("Typ"), "").ToString, NZ(oDR("Wert"), "").ToString)
            End Select
        Next
        With Me.Punkt_Info
            .Item_Coords = CoordsEPSG
            .Item_CoordWGS84 = New NetTopologySuite.Geometries.Coordinate(PointWGS84.Lng, PointWGS84.Lat)
            .Item_ShapeInfo = ShapeInfo
            .Item_GeoItems_Administrativ = GeoItemsAdmin
            .Item_GeoItems_Naturraum = GeoItemsNatur
            .Item_GeoItems_Other = GeoItemsOther
            .Visible = True
            .RefreshItemData()
        End With
        If Me.KryptonSplitContainer.Panel1Collapsed = True Then Me.KryptonSplitContainer.Panel1Collapsed = False
        GMapViewer.AddPointIcon(PointWGS84.Lng, PointWGS84.Lat, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Fundort_Anzeigen))
    End Sub

    Private Sub Ort_Info_ShowFFHData(ID_Art As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer) Handles Ort_Info.ShowFFHData
        RaiseEvent ShowFFHData(ID_Art, ID_LRT, GUID_Ort, Jahr)
    End Sub

    Private Structure udtGeometry
        Public Geometry As NetTopologySuite.Geometries.Geometry
        Public GUID As String
    End Structure

    Private Structure udtOverlay
        Public Overlay As GMap.NET.WindowsForms.GMapOverlay
        Public Index As Integer
    End Structure


End Class
