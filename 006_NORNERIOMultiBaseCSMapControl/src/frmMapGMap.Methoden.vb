' Builds and drives a map dialog on top of a GMap.NET control, with an overview map that shows
' which region or raster cell the current map centre falls in. The constructor wires up toolbar
' icons, creates the fixed set of marker, route and polygon overlays, and picks the start zoom.
' The find spot, the saved zoom step and the region or state selection are shared state that the
' zoom, marker and overview methods read. The dropdown builders fill toolbar menus whose buttons
' carry their payload in Tag for the select handlers. Closing without an OK result only hides the
' form so it can be shown again.
Option Explicit On
Option Strict On

Imports NORNERIO.MultiBaseCS.Options
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Projections
Imports DotSpatial.Topology
Imports NORNERIO.Standard.BaseClasses.Enums
Imports GMap.NET
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.TourExplorer
Imports GMap.NET.WindowsForms

Partial Public Class frmMapGMap
    Inherits Form

    Private _MapFunction As clsMap.eMapFunction = clsMap.eMapFunction.Pan
    ''' <summary>
    ''' Set once from the constructor argument; the caller decides which mode the form opens in.
    ''' </summary>
    Private _MapControlModus As clsMap.eMapControlModus = clsMap.eMapControlModus.Fundpunktanzeige

    Private _IsShowBundeslaender As Boolean = True
    Private _AllowEditCache As Boolean = True

#Region "Properties - Allow Userdraw Vectors"

    Private _AllowUserDrawPoints As Boolean = False
    Private _AllowUserDrawRects As Boolean = False
    Private _AllowUserDrawLines As Boolean = False
    Private _AllowUserDrawPolygons As Boolean = False


#End Region

    Private _IsLoaded As Boolean = False
    Private _ApplyCoordinates As Boolean = False
    Private _ApplyGeometries As Boolean = False

    Private _IsFirstResized As Boolean = False
    ''' <summary>
    ''' Defaults to True, unlike the per-geometry draw flags above, which all start False.
    ''' </summary>
    Private _AllowUserDrawOnlyOne As Boolean = True
    Private _HasWebConnection As Boolean = False
    ''' <summary>
    ''' Holds screen pixel positions (System.Drawing.Point), not latitude/longitude values, so these
    ''' must be converted before they can become map geometry.
    ''' </summary>
    Private _User_Points As New List(Of System.Drawing.Point)
    Private _User_Pen_Color As Color = Color.Red
    Private _User_Pen_DashStyle As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
    Private _User_Pen_Width As Integer = 2
    Private _User_Drawing As Boolean = False


    ''' <summary>
    ''' The form needs the application object first, because the options, the Krypton manager, the
    ''' overview map and the start state are all derived from it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal MapControlModus As clsMap.eMapControlModus)
        InitializeComponent()

        _IsLoaded = False

        Dim _Res As New Ressourcen16.clsRessources

        ' Defaulting to Cancel means any close that does not explicitly set OK goes through the
        ' hide-instead-of-close branch in FormClosing.
        DialogResult = DialogResult.Cancel
        GMapControl.Dock = DockStyle.Fill
        OverViewMap.Dock = DockStyle.Fill
        SearchPlaces.Dock = DockStyle.Left
        ' The split container starts with its first panel collapsed.
        KryptonSplitContainer.Panel1Collapsed = True

        _App = Application
        _MapControlModus = MapControlModus

        KryptonManager = _App.System.KryptonManager
        _Optionen = New NORNERIO.MultiBaseCS.BaseClasses.clsOptionen(_App)


        OverViewMap.Application = _App


        cmdZoomIn.Image = _Res.GetImage(Ressourcen16.eIcons.kz9_VergrößernPerSymbol)
        cmdZoomOut.Image = _Res.GetImage(Ressourcen16.eIcons.kz11_VerkleinerPerSymbol)
        cmdZoomAll.Image = _Res.GetImage(Ressourcen16.eIcons.lamp_on)
        cmdSetPoint.Image = _Res.GetImage(Ressourcen16.eIcons.marker1_green)
        cmdDeletePoint.Image = _Res.GetImage(Ressourcen16.eIcons.marker1_no)
        cmdSeachOrt.Image = _Res.GetImage(Ressourcen16.eIcons.Lupe_klein_bunt)
        cmdPan.Image = _Res.GetImage(Ressourcen16.eIcons.cursor9_handy)
        cmdRefreshPic.Image = _Res.GetImage(Ressourcen16.eIcons.Datei_neu)
        cmdEditData.Image = _Res.GetImage(Ressourcen16.eIcons.rechtsdrehen_online)
        cmdSavePicture.Image = _Res.GetImage(Ressourcen16.eIcons.Transparenz_lock)
        cmdVectorVisible.Image = _Res.GetImage(Ressourcen16.eIcons.auge)
        cmdShowGridLines.Image = _Res.GetImage(Ressourcen16.eIcons.Formen_offsetobject)

        cmdApply.Image = _Res.GetImage(Ressourcen16.eIcons.Speichern)
        cmdApply.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        cmdApply.TextImageRelation = TextImageRelation.ImageBeforeText

        stlRasterItem.Text = ""
        stlMap.Text = ""
        stlCoordinates.Text = ""
        stlReferenzsystem.Text = "Geographische Koordinaten (WGS 84)"
        stlRegion.Text = ""

        ' Runs before the overlays exist; it only touches the state object and the overview map,
        ' not the GMap overlays.
        SetNewBundesland(_App.System.Bundesland)

        ' Layer importieren/erstellen und GMapControl hinzufügen
        OL_Polygons = New GMap.NET.WindowsForms.GMapOverlay("OL_Polygons")
        ' Overlays are added in a fixed order (polygons, lines, find spots, points, then the three
        ' user overlays), and that order is their order in GMapControl.Overlays.
        GMapControl.Overlays.Add(OL_Polygons)
        OL_Polygons.Markers.Clear()

        OL_Lines = New GMap.NET.WindowsForms.GMapOverlay("OL_Lines")
        GMapControl.Overlays.Add(OL_Lines)
        OL_Lines.Markers.Clear()

        OL_FindSpots = New GMap.NET.WindowsForms.GMapOverlay("OL_FindSpots")
        GMapControl.Overlays.Add(OL_FindSpots)
        OL_FindSpots.Markers.Clear()

        OL_Points = New GMap.NET.WindowsForms.GMapOverlay("OL_Points")
        GMapControl.Overlays.Add(OL_Points)
        OL_Points.Markers.Clear()

        OL_User_Lines = New GMap.NET.WindowsForms.GMapOverlay("OL_User_Lines")
        GMapControl.Overlays.Add(OL_User_Lines)
        OL_User_Lines.Markers.Clear()

        OL_User_Points = New GMap.NET.WindowsForms.GMapOverlay("OL_User_Points")
        GMapControl.Overlays.Add(OL_User_Points)
        OL_User_Points.Markers.Clear()

        OL_User_Polygons = New GMap.NET.WindowsForms.GMapOverlay("OL_User_Polygons")
        GMapControl.Overlays.Add(OL_User_Polygons)
        OL_User_Polygons.Markers.Clear()

        Dim newZoom As Integer

        ' With saved zoom steps enabled, the last zoom is read from the registry as a string, with
        ' PointZoom as its text default; for example a stored "15" becomes 15, while a missing
        ' entry yields PointZoom.
        If Application.Map.IsSaveZoomStep = True Then
            newZoom = CType(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", PointZoom.ToString), Integer)
        Else
            newZoom = PointZoom
        End If

        GMapControl.Zoom = CType(newZoom, Integer)

    End Sub

    ''' <summary>
    ''' Rebuilds the find-spot overlay so it holds at most one marker, and the marker type is chosen
    ''' by _MarkerType.
    ''' </summary>
    Private Sub SetFundpunkt()

        Try

            OL_FindSpots.Markers.Clear()


            If _Fundpunkt IsNot Nothing Then
                If (_MarkerType = clsMap.eGMapMarkerTypes.Cross) Then
                    ' PointLatLng takes latitude first, so the Y of the find spot is latitude and
                    ' X is longitude.
                    Dim _point As New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                    Dim _marker As New GMap.NET.WindowsForms.Markers.GMarkerCross(_point)

                    _marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                    _marker.ToolTipText = _PlaceName

                    OL_FindSpots.Markers.Add(_marker)
                ElseIf (_MarkerType = clsMap.eGMapMarkerTypes.GoogleGreen) Then
                    Dim _point As New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                    Dim _marker As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(_point, Markers.GMarkerGoogleType.green)

                    _marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                    _marker.ToolTipText = _PlaceName

                    OL_FindSpots.Markers.Add(_marker)
                ElseIf (_MarkerType = clsMap.eGMapMarkerTypes.GoogleRed) Then
                    Dim _point As New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                    Dim _marker As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(_point, Markers.GMarkerGoogleType.red)

                    _marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                    _marker.ToolTipText = _PlaceName

                    OL_FindSpots.Markers.Add(_marker)
                End If

            End If

            ' Runs even when no find spot is set, so the buttons also follow the empty state.
            SetButtonsEnabled()


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Only a close with DialogResult OK really closes; every other close is cancelled and the form
    ''' is hidden, so the same instance can be shown again.
    ''' </summary>
    Private Sub frmMapGMap_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        If Not Me.DialogResult = DialogResult.OK Then
            e.Cancel = True
            Me.Visible = False
        End If

        ' The wait form is hidden on every close attempt, whether the form closes or only hides.
        If _frmWait IsNot Nothing Then
            _frmWait.Visible = False
        End If

        GC.Collect()

    End Sub

    ''' <summary>
    ''' Disposes the map control explicitly before the base form is disposed.
    ''' </summary>
    Public Overloads Sub Dispose()
        Me.GMapControl.Dispose()
        MyBase.Dispose()
    End Sub


#Region "Methoden - Geometrien"

    ''' <summary>
    ''' Grows the passed extent in place so that it also covers the geometry's envelope. For
    ''' example, extent (0,0)-(10,10) with envelope (5,-2)-(12,8) becomes (0,-2)-(12,10). Each side
    ''' is only moved outward, never inward.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal Geometry As Geometry)

        Try

            If Geometry.EnvelopeInternal.MinX < Extent.MinX Then
                Extent.MinX = Geometry.EnvelopeInternal.MinX
            End If
            If Geometry.EnvelopeInternal.MinY < Extent.MinY Then
                Extent.MinY = Geometry.EnvelopeInternal.MinY
            End If

            If Geometry.EnvelopeInternal.MaxX > Extent.MaxX Then
                Extent.MaxX = Geometry.EnvelopeInternal.MaxX
            End If
            If Geometry.EnvelopeInternal.MaxY > Extent.MaxY Then
                Extent.MaxY = Geometry.EnvelopeInternal.MaxY
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Methoden - Zoom"

    ''' <summary>
    ''' X is longitude and Y is latitude. The zoom step is chosen by the same saved-or-default rule
    ''' as in the constructor.
    ''' </summary>
    Private Sub ZoomToPoint(ByVal X As Double, ByVal Y As Double)

        Try

            GC.Collect()

            Dim newZoom As Integer

            If Application.Map.IsSaveZoomStep = True Then
                newZoom = CType(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", PointZoom.ToString), Integer)
            Else
                newZoom = PointZoom
            End If

            Me.GMapControl.SuspendLayout()
            ' The position is set before the zoom, and both changes are wrapped in
            ' SuspendLayout/ResumeLayout.
            GMapControl.Position = New GMap.NET.PointLatLng(Y, X)

            ' The zoom is assigned only when it differs, so an unchanged zoom does not trigger a
            ' zoom change on the control.
            If GMapControl.Zoom <> newZoom Then
                GMapControl.Zoom = CType(newZoom, Double)
            End If


            Me.GMapControl.ResumeLayout()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing while no zoom extent has been stored.
    ''' </summary>
    Private Sub ZoomToAll()

        If _Geom_ZoomExtent IsNot Nothing Then
            ZoomToRect(_Geom_ZoomExtent)
        End If

    End Sub

    Private Sub ZoomToRect(ByVal Extent As Extent)

        Try

            ' A degenerate extent (a single point, or a horizontal or vertical line) cannot be
            ' fitted as a rectangle, so it falls back to centring on the max corner at point zoom.
            If Extent.Width = 0.0 Or Extent.Height = 0.0 Then
                ZoomToPoint(Extent.MaxX, Extent.MaxY)
                Return
            End If


            GC.Collect()


            ' RectLatLng is built from its top-left corner (lat = MaxY, lng = MinX) plus width and
            ' height in degrees. For example, X 13..16 and Y 47..48 give RectLatLng(48, 13, 3, 1).
            Dim _Rect As New GMap.NET.RectLatLng(Extent.MaxY, Extent.MinX, Extent.MaxX - Extent.MinX, Extent.MaxY - Extent.MinY)

            ' The fit is requested twice in a row.
            GMapControl.SetZoomToFitRect(_Rect)
            GMapControl.SetZoomToFitRect(_Rect)

            ' Pumps pending window messages before the map tiles are reloaded.
            System.Windows.Forms.Application.DoEvents()

            GMapControl.ReloadMap()


            ' Counts every vector object on the map: point markers, line routes and polygons. A
            ' total of 0 disables the vector visibility button, and any nonzero total enables it.
            Dim _Anzahl As Integer = 0

            If OL_Points IsNot Nothing Then _Anzahl += OL_Points.Markers.Count
            If OL_Lines IsNot Nothing Then _Anzahl += OL_Lines.Routes.Count
            If OL_Polygons IsNot Nothing Then _Anzahl += OL_Polygons.Polygons.Count

            If _Anzahl = 0 Then
                cmdVectorVisible.Enabled = False
            Else
                cmdVectorVisible.Enabled = True
            End If


        Catch ex As Exception

        End Try


    End Sub

#End Region

#Region "Methoden - Anzeige Regionen"

    ''' <summary>
    ''' Updates the overview map's region icon from the current map centre.
    ''' </summary>
    Private Sub UpdateOverViewMapIcon()

        Try

            Dim _Point As New NetTopologySuite.Geometries.Point(GMapControl.Position.Lng, GMapControl.Position.Lat)

            ' A centre of exactly (0,0) is treated as having no position yet, and no icon is set.
            If _Point.X = 0 And _Point.Y = 0 Then Return

            Dim _RasterItem As clsRasterItem

            ' Austria uses its own raster, and every other state uses the German raster. Both are
            ' looked up with WGS 84 longitude/latitude.
            If _Bundesland.Bundesland = eBundeslaender.Osterreich Then
                _RasterItem = _Bundesland.Raster.GetRasterItemByGeo(_Point.X, _Point.Y, Proj4WGS)
            Else
                _RasterItem = _Bundesland.RasterGerman.GetRasterItemByGeo(_Point.X, _Point.Y, Proj4WGS)
            End If

            ' If the centre falls inside a raster cell, the icon marks that cell; otherwise it
            ' falls back to marking the bare point.
            If _RasterItem IsNot Nothing Then
                OverViewMap.SetMapRegionIcon(_RasterItem)
            Else
                OverViewMap.SetMapRegionIcon(_Point, clsGMapMaps.Proj4WGS)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Centres the map on the find spot and makes sure exactly one find-spot marker is shown.
    ''' </summary>
    Private Sub ZoomToFindSpot()

        Try

            Dim newZoom As Integer

            If Application.Map.IsSaveZoomStep = True Then
                newZoom = CType(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", PointZoom.ToString), Integer)
            Else
                newZoom = PointZoom
            End If


            ' If exactly one marker already exists, it is assumed to be the find spot and only the
            ' view moves. With zero or several markers, the overlay is rebuilt with a single green
            ' marker labelled "Fundpunkt".
            If _Fundpunkt IsNot Nothing Then

                ' Zoom und Positionieren auf das Objekt
                ' =====================================
                If OL_FindSpots.Markers.Count = 1 Then
                    Me.GMapControl.SuspendLayout()
                    GMapControl.Position = New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)

                    If GMapControl.Zoom <> newZoom Then
                        GMapControl.Zoom = CType(newZoom, Double)
                    End If
                    Me.GMapControl.ResumeLayout()
                Else
                    OL_FindSpots.Markers.Clear()

                    Dim _point As New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                    Dim _marker As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(_point, Markers.GMarkerGoogleType.green)

                    _marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
                    _marker.ToolTipText = "Fundpunkt"

                    OL_FindSpots.Markers.Add(_marker)

                    Me.GMapControl.SuspendLayout()

                    GMapControl.Position = New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)

                    If GMapControl.Zoom <> newZoom Then
                        GMapControl.Zoom = CType(newZoom, Double)
                    End If

                    Me.GMapControl.ResumeLayout()

                End If

            Else
                ' Without a find spot, any leftover marker is removed and the view is left
                ' unchanged.
                OL_FindSpots.Markers.Clear()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches the overview map to a region data file and re-applies the current map mode.
    ''' </summary>
    Private Sub SetNewRegion(ByVal DataFilePath As String)

        Try

            _Bundesland = Nothing

            If _RegionFile Is Nothing Then
                _RegionFile = New clsRegionFile(DataFilePath)
            Else
                ' Paths are compared trimmed and case-insensitively, so " Region.mbregdat" and
                ' "region.MBREGDAT" keep the already loaded file instead of creating a new one.
                If _RegionFile.DataFilePath.Trim.ToLower <> DataFilePath.Trim.ToLower Then
                    _RegionFile = New clsRegionFile(DataFilePath)
                End If
            End If

            OverViewMap.User_RegionFile = _RegionFile
            OverViewMap.RefreshMap()

            ' Runs before the centre point is checked, so the map mode is re-applied even when the
            ' method returns early at (0,0).
            SetNewMapModus(_MapModus)

            Dim _Point As New NetTopologySuite.Geometries.Point(GMapControl.Position.Lng, GMapControl.Position.Lat)

            If _Point.X = 0 And _Point.Y = 0 Then Return

            Dim _RasterItem As clsRasterItem

            If _Bundesland.Bundesland = eBundeslaender.Osterreich Then
                _RasterItem = _Bundesland.Raster.GetRasterItemByGeo(_Point.X, _Point.Y, Proj4WGS)
            Else
                _RasterItem = _Bundesland.RasterGerman.GetRasterItemByGeo(_Point.X, _Point.Y, Proj4WGS)
            End If


            If _RasterItem IsNot Nothing Then
                OverViewMap.SetMapRegionIcon(_RasterItem)
            Else
                OverViewMap.SetMapRegionIcon(New NetTopologySuite.Geometries.Point(_Point), clsGMapMaps.Proj4WGS)
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reuses the existing state object when there is one and only changes its state, so the
    ''' overview map keeps the same instance it was given.
    ''' </summary>
    Private Sub SetNewBundesland(ByVal Bundesland As eBundeslaender)

        Try

            If _Bundesland Is Nothing Then
                _Bundesland = New clsBundesland(Bundesland)
            Else
                _Bundesland.Bundesland = Bundesland
            End If

            OverViewMap.User_Bundesland = _Bundesland
            OverViewMap.RefreshMap()

            SetNewMapModus(_MapModus)

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Methoden - CBoxes, Combos"

    Private Sub InsertValidMaps()

        Try

            ' A new Collection is created on each call, so the list is never appended to.
            _ValidMaps = New Microsoft.VisualBasic.Collection

            For Each p As GMap.NET.MapProviders.GMapProvider In clsGMapMaps.ValidMapProvidersSorted.Values
                ' Entries are keyed by provider description; a duplicate key makes Collection.Add
                ' throw, which ends the loop early.
                _ValidMaps.Add(p, clsGMapMaps.GetDescription(p), Nothing, Nothing)
            Next


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the map type dropdown from _ValidMaps, so InsertValidMaps must run first.
    ''' </summary>
    Private Sub InsertMaps()

        Try

            Dim TSB As ToolStripButton = Nothing


            Dim _ListBoxen As SortedList = New SortedList

            cboMapType.DropDownItems.Clear()

            For Each o As GMap.NET.MapProviders.GMapProvider In _ValidMaps
                ' Keys are provider names with underscores shown as spaces, for example "Bing_Map"
                ' becomes "Bing Map". The SortedList gives alphabetical menu order, and a
                ' duplicate key throws and stops filling.
                _ListBoxen.Add(o.Name.Replace("_", " ").Trim, o)
            Next


            For i As Integer = 0 To _ListBoxen.Count - 1

                TSB = New ToolStripButton(_ListBoxen.Keys(i).ToString.Trim, Nothing, AddressOf cboMapType_Select)
                ' The provider itself travels in Tag, which is how cboMapType_Select knows which
                ' provider was chosen.
                TSB.Tag = _ListBoxen.Values(i)


                cboMapType.DropDownItems.Add(TSB)

            Next


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the state dropdown: all states sorted by name, then a separator, then the
    ''' border-drawing entry placed last.
    ''' </summary>
    Private Sub InsertBundeslaender()

        Try

            Dim _Bundesland As clsBundesland = Nothing
            Dim _Button As ToolStripButton = Nothing

            Dim _ListBoxen As SortedList = New SortedList

            cboBundeslaender.DropDownItems.Clear()

            ' Alle Bundesländer hinzufügen - bis auf Grenzziehung
            For c = CInt(eBundeslaender.Burgenland) To CInt(eBundeslaender.Wien)

                ' Every integer from Burgenland to Wien is visited, and only Grenzziehung is
                ' skipped here so that it can be added after the separator.
                If c <> CInt(eBundeslaender.Grenzziehung) Then
                    _Bundesland = New clsBundesland(CType(c, eBundeslaender))
                    _ListBoxen.Add(_Bundesland.Name, _Bundesland)
                End If
            Next

            For i As Integer = 0 To _ListBoxen.Count - 1

                _Button = New ToolStripButton(_ListBoxen.Keys(i).ToString, Nothing, AddressOf cboBundeslaender_Select)
                _Button.Tag = _ListBoxen.Values(i)


                cboBundeslaender.DropDownItems.Add(_Button)

            Next

            Dim _SEP As New ToolStripSeparator

            cboBundeslaender.DropDownItems.Add(_SEP)

            _Bundesland = New clsBundesland(eBundeslaender.Grenzziehung)

            _Button = New ToolStripButton(_Bundesland.Name, Nothing, AddressOf cboBundeslaender_Select)
            _Button.Tag = _Bundesland


            cboBundeslaender.DropDownItems.Add(_Button)


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists the region files as dropdown buttons whose Tag holds the full path for
    ''' cboRegion_Select.
    ''' </summary>
    Private Sub InsertRegionen()

        Try

            Dim Regionen As ArrayList = Nothing
            Dim _ListBoxen As SortedList = New SortedList

            cboRegion.DropDownItems.Clear()

            ' If the folder is missing, the method leaves the dropdown empty (it was cleared
            ' above) without changing its visibility.
            If Not System.IO.Directory.Exists(Application.Map.RegionDataFileFolder) Then
                Return
            End If

            Dim _FileSearch As New clsFileSearch(Application.Map.RegionDataFileFolder, "*.*", "*")
            _FileSearch.Search(New IO.DirectoryInfo(Application.Map.RegionDataFileFolder), "*.mbregdat", Nothing)
            Regionen = _FileSearch.Files

            For Each f As IO.FileInfo In Regionen
                ' Files are keyed by name without extension, so two region files with the same
                ' base name would collide as SortedList keys.
                _ListBoxen.Add(IO.Path.GetFileNameWithoutExtension(f.Name), f.FullName)
            Next


            Dim Region As ToolStripButton = Nothing

            For i As Integer = 0 To _ListBoxen.Count - 1

                Region = New ToolStripButton(_ListBoxen.Keys(i).ToString, Nothing, AddressOf cboRegion_Select)
                Region.Tag = _ListBoxen.Values(i)

                cboRegion.DropDownItems.Add(Region)

            Next

            ' The region menu is shown only if at least one region file exists and the map is in
            ' overview mode.
            If cboRegion.DropDownItems.Count > 0 And _MapModus = clsMap.eMapModus.OverviewMap Then
                cboRegion.Visible = True
            Else
                cboRegion.Visible = False
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Methoden - StatusBar"

    Private Sub RefreshStatusBar_MapName()

        Dim _URL As String = ""
        Dim _Text As String = ""

        Try

            stlReferenzsystem.Text = "Geogr. Koordinaten (WGS 84)"

            _Text = GMapControl.MapProvider.Name.ToString.Replace("_", " ").Trim

            If GMapControl.MapProvider.Copyright.Trim <> "" Then
                _Text = "© " & _Text
            End If

            stlMap.ToolTipText = GMapControl.MapProvider.Copyright

            If TypeOf (GMapControl.MapProvider) Is GMap.NET.MapProviders.OpenStreetMapProvider Then
                _URL = "http://www.openstreetmap.org/copyright"
            End If

            stlMap.Text = _Text
            stlMap.Tag = _URL

        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
