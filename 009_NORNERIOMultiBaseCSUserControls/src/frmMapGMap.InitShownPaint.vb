' Sets up and drives a map window built on the GMap.NET control: it picks the tile cache and
' access mode, restores the last map provider and zoom limits, and on first show chooses the start
' view from an extent, a find spot or a raster sheet. Painting layers WMS overlay images that
' match the visible area, and then rubber-band shapes and edit handles for the active drawing
' function. InitControl must run before the Shown logic, which calls it if _IsInit is still False.
' Paint, drag and zoom events share the last zoom and position, the user point lists and
' _MapFunction. RefreshStatus turns the resulting access mode and cache type into status-strip
' icons and tooltips.
Option Strict Off

Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.DateTools
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Arithmetics
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NetTopologySuite.Geometries
Imports System.Drawing.Drawing2D

Partial Public Class frmMapGMap
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

  Public Delegate Sub ApplyCoordinatesEventHandler()
  Public Delegate Sub ApplyGeometriesEventHandler()
  Public Delegate Sub LoadedFirstMapEventHandler()

#Region "Init Control"

  ''' <summary>
  ''' Runs once per form and ends by setting _IsInit. The order matters: the cache and access mode
  ''' are settled before the provider is chosen, and the provider must be set before its zoom limits
  ''' can be read and applied.
  ''' </summary>
  Private Sub InitControl()

    _IsShowGridLines = False
    _IsShowFundpunkt = True
    _IsShowGeometries = True
    _IsShowUserGeometries = True

    ' With the check switched off in the options the connection is simply assumed to exist, so a
    ' cache, if present, is opened as ServerAndCache and not CacheOnly.
    If _App.Optionen.LocalizationSettings.IsNoCheckWebConnection = True Then
      _HasWebConnection = True
    Else
      _HasWebConnection = clsGlobalFunctions.CheckWebConnection(_App.Optionen.ProxySettings.Proxy, "https://www.google.de")
    End If

    GMapControl.Manager.Mode = AccessMode.ServerOnly

    ' Both caches are cleared first so the chain below starts from a known state. The server cache
    ' is tried first, then the file cache. ServerOnly stays when caching is off or neither cache
    ' can be had.
    GMapControl.Manager.PrimaryCache = Nothing
    GMapControl.Manager.SecondaryCache = Nothing

    If Application.Map.GMap_IsCacheUsed AndAlso GMapControl.Manager.PrimaryCache Is Nothing Then
      GMapControl.Manager.PrimaryCache = ServerCache
    End If

    If Application.Map.GMap_IsCacheUsed AndAlso GMapControl.Manager.PrimaryCache Is Nothing Then
      GMapControl.Manager.PrimaryCache = FileCache
    End If

    If Application.Map.GMap_IsCacheUsed AndAlso GMapControl.Manager.PrimaryCache Is Nothing Then
      GMapControl.Manager.Mode = AccessMode.ServerOnly
    End If

    ' A cache combined with a missing connection gives CacheOnly, so tiles come only from what was
    ' stored earlier. RefreshStatus can later switch this back to ServerAndCache.
    If GMapControl.Manager.PrimaryCache IsNot Nothing Then
      If _HasWebConnection = True Then
        GMapControl.Manager.Mode = AccessMode.ServerAndCache
      Else
        GMapControl.Manager.Mode = AccessMode.CacheOnly
      End If
    End If

    With GMapControl
      ' Memory and directions caching are turned off and no zoom levels are kept in memory, so
      ' tiles come only from the server or the primary cache chosen above.
      .LevelsKeepInMemmory = 0

      .Manager.ShuffleTilesOnLoad = True

      .Manager.UseMemoryCache = False
      .Manager.UseDirectionsCache = False

      .Manager.BoostCacheEngine = True

      .EmptyTileText = "Kartendaten nicht vorhanden"
      .ForceDoubleBuffer = True
      .MapScaleInfoEnabled = True

      .ShowCenter = False
    End With

    ' Any exception while reading or setting the proxy is swallowed, so the map still opens
    ' without a proxy.
    Try
      If _App.Optionen.ProxySettings.Proxy.Proxy IsNot Nothing Then
        GMapProvider.WebProxy = _App.Optionen.ProxySettings.Proxy.Proxy
      End If
    Catch
    End Try

    If Application.Version.AppTitle <> "" Then
      Me.Text = Application.Version.AppTitle & " - Kartenanzeige für Web-Tile-Server"
    Else
      Me.Text = "Kartenanzeige für Web-Tile-Server"
    End If

    ' These are only defaults. They are overwritten below by the limits stored for the provider
    ' that is finally selected.
    GMapControl.MinZoom = 1
    GMapControl.MaxZoom = 17

    Try
      ' The stored provider Id falls back to the OpenStreetMap Germany Id when nothing is saved.
      ' The plain OpenStreetMap Id is replaced by the Germany Id and written back to the registry,
      ' so the next start reads the replacement directly.
      Dim _Last_Map As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance.Id.ToString)
      Select Case _Last_Map
        Case GMap.NET.MapProviders.OpenStreetMapProvider.Instance.Id.ToString
          _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance.Id.ToString)
          _Last_Map = GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance.Id.ToString
        Case Else
      End Select

      ' A stored map found in the exclusion list is also reset to OpenStreetMap Germany and saved.
      ' The Id is first formatted with FormatGUID_Std, which makes the comparison use the same Id
      ' format as the list.
      If _App.ExcludeGMapMaps.Contains(clsGlobalFunctions.FormatGUID_Std(_Last_Map)) Then
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance.Id.ToString)
        _Last_Map = GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance.Id.ToString
      End If

      Dim _Maps As clsGMapMaps = _App.NetObjects.GetWMTSProvider
      Dim _MapProvider As GMapProvider = _Maps.GetMapProvider(_Last_Map)
      ' An Id that the provider list does not know falls back to OpenStreetMap Germany. Any
      ' exception in this block gives the same fallback, so the control never ends up without a
      ' provider.
      If _MapProvider Is Nothing Then
        GMapControl.MapProvider = GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance
      Else
        GMapControl.MapProvider = _MapProvider
        If _MapProvider.MaxZoom IsNot Nothing Then
          GMapControl.MaxZoom = _Maps.GetMapProviderMaxZoom(_MapProvider.Id.ToString)
        End If
        GMapControl.MinZoom = _Maps.GetMapProviderMinZoom(_MapProvider.Id.ToString)
      End If
    Catch ex As Exception
      GMapControl.MapProvider = GMap.NET.MapProviders.OpenStreetMapGermanyProvider.Instance
    End Try

    ' The current zoom is clamped into the provider's range before the limits themselves are set.
    ' For example, zoom 18 with a provider maximum of 17 becomes 17, and zoom 0 with a minimum of
    ' 1 becomes 1.
    If GMapControl.Zoom > GMapMaps.GetMapProviderMaxZoom(GMapControl.MapProvider.Id.ToString) Then
      GMapControl.Zoom = GMapMaps.GetMapProviderMaxZoom(GMapControl.MapProvider.Id.ToString)
    End If

    If GMapControl.Zoom < GMapMaps.GetMapProviderMinZoom(GMapControl.MapProvider.Id.ToString) Then
      GMapControl.Zoom = GMapMaps.GetMapProviderMinZoom(GMapControl.MapProvider.Id.ToString)
    End If

    GMapControl.MaxZoom = GMapMaps.GetMapProviderMaxZoom(GMapControl.MapProvider.Id.ToString)
    GMapControl.MinZoom = GMapMaps.GetMapProviderMinZoom(GMapControl.MapProvider.Id.ToString)

    Me.Cursor = Cursors.Hand
    GMapControl.DragButton = Windows.Forms.MouseButtons.Left

    InsertBundeslaender()

    SetNewMapFunction(clsMap.eMapFunction.Pan)

    GMapControl.ShowTileGridLines = IsShowTileGridLines

    ' Restores the saved size and position under cRegistryName. Without a saved state the form
    ' opens at 1100 by 800 pixels, centred on the screen, in the normal window state.
    _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 1100, 800, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

    ' Dragging and zoom changes both go through Map_Drag, which also handles LocationChanged. The
    ' edit handles are then rebuilt whenever the view moves.
    AddHandler GMapControl.OnMapDrag, AddressOf Map_Drag
    AddHandler GMapControl.OnMapZoomChanged, AddressOf Map_Drag

    _IsInit = True

  End Sub

#End Region

#Region "Form Shown"

  ''' <summary>
  ''' Layout is suspended while the maps, overlays and start view are set, and resumed at the end.
  ''' _IsLoaded is set only after the buttons, status and overlay visibility have been refreshed.
  ''' </summary>
  Private Sub frmMapGMap_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    Dim _WasLoadedMap As Boolean = False

    Me.SuspendLayout()
    GMapControl.SuspendLayout()

    If _IsInit = False Then
      InitControl()
    End If

    InsertMaps()

    InsertOverlayMaps()

    ' The dialog result starts as Cancel, so closing the form without any further action reports
    ' Cancel.
    _DialogResult = DialogResult.Cancel

    ' The start view is chosen by priority, and the first source that exists wins. The order is
    ' the geometry extent, then the find spot, then a raster sheet number above zero. Without any
    ' of them the form opens in overview mode.
    If _WasLoadedMap = False Then
      If Geom_ZoomExtent IsNot Nothing Then
        SetNewMapModus(clsMap.eMapModus.Map)

        ZoomToRect(Geom_ZoomExtent)

        _WasLoadedMap = True
      End If
    End If

    If _WasLoadedMap = False Then
      If _Fundpunkt IsNot Nothing Then
        SetNewMapModus(clsMap.eMapModus.Map)

        ZoomToFindSpot()

        _WasLoadedMap = True
      End If
    End If

    If _WasLoadedMap = False Then
      If ZoomToRaster > 0 Then
        ' The sheet is looked up by number. A lookup that returns Nothing falls through to the
        ' overview case.
        Dim _TK25Item As clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(ZoomToRaster)
        If _TK25Item IsNot Nothing Then
          SetNewMapModus(clsMap.eMapModus.Map)

          Dim _Geom As Geometry = _TK25Item.Polygon
          ' The sheet's PROJ4 string is loaded into the shared CoordSys object. A reprojection to
          ' WGS84 is asked for only when that system differs from cProj4WGS.
          _App.NetObjects.CoordSys.FromPROJ4String(_TK25Item.PROJ4)

          If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) = False Then
            Call _App.NetObjects.Projection.ProjectGeometry(_Geom, _TK25Item.PROJ4, cProj4WGS)
          End If

          ' The zoom rectangle is built from the envelope of the sheet polygon, as minimum X and
          ' Y, then maximum X and Y.
          ZoomToRect(New Extent(_TK25Item.Polygon.Envelope.EnvelopeInternal.MinX,
                                _TK25Item.Polygon.Envelope.EnvelopeInternal.MinY,
                                _TK25Item.Polygon.Envelope.EnvelopeInternal.MaxX,
                                _TK25Item.Polygon.Envelope.EnvelopeInternal.MaxY))

          _WasLoadedMap = True
        End If
      End If
    End If

    If _WasLoadedMap = False Then
      SetNewMapModus(clsMap.eMapModus.OverviewMap)
    End If

    ' Nothing compares as the enum's zero value here. The preset is therefore the first allowed
    ' tool in the order polygon, line, rectangle, point, and a mode that is already set is kept.
    If _User_Edit_LastMode = Nothing And AllowUserDrawPolygons = True Then _User_Edit_LastMode = clsMap.eMapFunction.DrawPolygon
    If _User_Edit_LastMode = Nothing And AllowUserDrawLines = True Then _User_Edit_LastMode = clsMap.eMapFunction.DrawLine
    If _User_Edit_LastMode = Nothing And AllowUserDrawRects = True Then _User_Edit_LastMode = clsMap.eMapFunction.DrawRect
    If _User_Edit_LastMode = Nothing And AllowUserDrawPoints = True Then _User_Edit_LastMode = clsMap.eMapFunction.DrawPoint

    RefreshButtons()
    RefreshStatus()

    RefreshOverlaysVisible()

    GMapControl.ResumeLayout()
    Me.ResumeLayout()

    _IsLoaded = True
  End Sub

  ''' <summary>
  ''' Does nothing when Geom_ZoomExtent is Nothing. Otherwise it zooms to that extent, as the Shown
  ''' handler does for the same case.
  ''' </summary>
  Private Sub ZoomToGeometries()

    Dim _Extend As Extent = Geom_ZoomExtent

    If _Extend IsNot Nothing Then
      ZoomToRect(_Extend)
    End If

  End Sub

#End Region

#Region "Mouse Handler Map"

  ''' <summary>
  ''' The status label's Tag holds a target for Process.Start. A blank or whitespace-only Tag does
  ''' nothing.
  ''' </summary>
  Private Sub stlMap_Click(sender As Object, e As EventArgs) Handles stlMap.Click

    If stlMap.Tag.ToString.Trim <> "" Then
      Process.Start(stlMap.Tag.ToString.Trim)
    End If
  End Sub

  ''' <summary>
  ''' Runs in two stages: WMS overlays first, then the rubber-band graphics of the current drawing
  ''' function on top of them.
  ''' </summary>
  Private Sub GMapControl_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles GMapControl.Paint

    Dim _MapChanged As Boolean = False
    ' While a mouse button is down, the change check and the overlay drawing are skipped. During a
    ' drag the overlays therefore stay away until the next paint after release.
    If _IsMouseDown = False Then
      If GMapControl.Zoom <> _Last_ZoomStep Then
        _MapChanged = True
      End If

      If GMapControl.Position.Lat <> _Last_Position.Lat Then
        _MapChanged = True
      End If

      If GMapControl.Position.Lng <> _Last_Position.Lng Then
        _MapChanged = True
      End If

      ' Any change in zoom or in the centre's latitude or longitude stores the new state and
      ' passes True as Force. Each affected overlay image then has to be fetched again for the new
      ' view.
      If _MapChanged = True Then
        _Last_ZoomStep = GMapControl.Zoom
        _Last_Position = GMapControl.Position
      End If

      DrawOverlayImagesOnMap(e.Graphics, _MapChanged)

    End If

    Select Case _MapFunction
      Case clsMap.eMapFunction.EditFeatures

        If _User_Drawing = True And IsShowUserGeometrien = True Then

          ' With a vertex selected, the dashed segments to its previous and next neighbours are
          ' redrawn to the cursor, so the user sees the shape as the vertex is dragged.
          If _User_Edit_Point_Index > -1 Then
            If _User_Edit_Points(_User_Edit_Point_Index).Point_Prev IsNot Nothing Then
              Using _UserPen As New Pen(_User_Pen_Color)
                _UserPen.DashStyle = _User_Pen_DashStyle
                _UserPen.Width = _User_Pen_Width

                e.Graphics.DrawLine(_UserPen, _User_Edit_Points(_User_Edit_Point_Index).Point_Prev.Value, _User_Point_Current)
              End Using
            End If

            If _User_Edit_Points(_User_Edit_Point_Index).Point_Next IsNot Nothing Then
              Using _UserPen As New Pen(_User_Pen_Color)
                _UserPen.DashStyle = _User_Pen_DashStyle
                _UserPen.Width = _User_Pen_Width

                e.Graphics.DrawLine(_UserPen, _User_Edit_Points(_User_Edit_Point_Index).Point_Next.Value, _User_Point_Current)
              End Using
            End If
          End If


          For Each _UserPoint As clsMap.udtEditPoint In _User_Edit_Points
            ' Each handle is a 7 by 7 square centred on the vertex, covering X minus 3 to X plus
            ' 3. It turns red when the cursor is less than 4 pixels away on both axes. For
            ' example, vertex (100,100) with the cursor at (103,98) gives offsets 3 and 2, so the
            ' handle is red.
            If Math.Abs(_UserPoint.Point.X - _User_Point_Current.X) < 4 And Math.Abs(_UserPoint.Point.Y - _User_Point_Current.Y) < 4 Then
              Using _UserBrush As New SolidBrush(Color.Red)
                e.Graphics.FillRectangle(_UserBrush, _UserPoint.Point.X - 3, _UserPoint.Point.Y - 3, 7, 7)
              End Using
            Else
              Using _UserBrush As New SolidBrush(Color.White)
                e.Graphics.FillRectangle(_UserBrush, _UserPoint.Point.X - 3, _UserPoint.Point.Y - 3, 7, 7)
              End Using
            End If


            Using _UserPen As New Pen(Color.Black)
              _UserPen.DashStyle = DashStyle.Solid
              _UserPen.Width = 1

              e.Graphics.DrawRectangle(_UserPen, _UserPoint.Point.X - 3, _UserPoint.Point.Y - 3, 7, 7)
            End Using
          Next

          ' The handle that is being dragged is drawn at the cursor position itself, on top of the
          ' stored handles.
          If _User_Edit_Point_Index > -1 Then
            Using _UserBrush As New SolidBrush(Color.Red)
              e.Graphics.FillRectangle(_UserBrush, _User_Point_Current.X - 3, _User_Point_Current.Y - 3, 7, 7)
            End Using

            Using _UserPen As New Pen(Color.Black)
              _UserPen.DashStyle = DashStyle.Solid
              _UserPen.Width = 1

              e.Graphics.DrawRectangle(_UserPen, _User_Point_Current.X - 3, _User_Point_Current.Y - 3, 7, 7)
            End Using
          End If
        End If

      Case clsMap.eMapFunction.DrawRect
        If _User_Drawing = True Then
          Using _UserPen As New Pen(_User_Pen_Color)
            _UserPen.DashStyle = _User_Pen_DashStyle
            _UserPen.Width = _User_Pen_Width

            e.Graphics.DrawRectangle(_UserPen, _User_Rect)
          End Using
        End If


      Case clsMap.eMapFunction.DrawLine
        ' The stored points are geographic, so each one is converted to control pixels on every
        ' paint. The line then stays in place while the map is panned or zoomed.
        If _User_Drawing = True And _User_Points.Count > 0 Then

          If _User_Points.Count > 1 Then
            For _Ptr As Integer = 1 To _User_Points.Count - 1
              Using _UserPen As New Pen(_User_Pen_Color)
                _UserPen.DashStyle = _User_Pen_DashStyle
                _UserPen.Width = _User_Pen_Width

                Dim _p1 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(_Ptr - 1))
                Dim _p2 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(_Ptr))
                e.Graphics.DrawLine(_UserPen, New System.Drawing.Point(CInt(_p1.X), CInt(_p1.Y)), New System.Drawing.Point(CInt(_p2.X), CInt(_p2.Y)))
              End Using
            Next

          End If

          Using _UserPen As New Pen(_User_Pen_Color)
            _UserPen.DashStyle = _User_Pen_DashStyle
            _UserPen.Width = _User_Pen_Width

            ' The final segment runs from the last fixed point to the cursor. It is drawn even
            ' when only one point exists, so the first segment already shows while it is being
            ' placed.
            Dim _p1 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(_User_Points.Count - 1))
            e.Graphics.DrawLine(_UserPen, New System.Drawing.Point(CInt(_p1.X), CInt(_p1.Y)), _User_Point_Current)
          End Using

        End If

      Case clsMap.eMapFunction.DrawPolygon
        If _User_Drawing = True And _User_Points.Count > 0 Then

          If _User_Points.Count > 1 Then
            For _Ptr As Integer = 1 To _User_Points.Count - 1
              Using _UserPen As New Pen(_User_Pen_Color)
                _UserPen.DashStyle = _User_Pen_DashStyle
                _UserPen.Width = _User_Pen_Width

                Dim _p1 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(_Ptr - 1))
                Dim _p2 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(_Ptr))
                e.Graphics.DrawLine(_UserPen, New System.Drawing.Point(CInt(_p1.X), CInt(_p1.Y)), New System.Drawing.Point(CInt(_p2.X), CInt(_p2.Y)))
              End Using
            Next

          End If

          Using _UserPen As New Pen(_User_Pen_Color)
            _UserPen.DashStyle = _User_Pen_DashStyle
            _UserPen.Width = _User_Pen_Width

            Dim _p1 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(_User_Points.Count - 1))
            e.Graphics.DrawLine(_UserPen, New System.Drawing.Point(CInt(_p1.X), CInt(_p1.Y)), _User_Point_Current)
          End Using

          ' In addition to the line from the last point, a segment from the first point to the
          ' cursor previews how the polygon will close.
          Using _UserPen As New Pen(_User_Pen_Color)
            _UserPen.DashStyle = _User_Pen_DashStyle
            _UserPen.Width = _User_Pen_Width

            Dim _p1 As GPoint = GMapControl.FromLatLngToLocal(_User_Points(0))
            e.Graphics.DrawLine(_UserPen, New System.Drawing.Point(CInt(_p1.X), CInt(_p1.Y)), _User_Point_Current)
          End Using

        End If

    End Select

  End Sub


  ''' <summary>
  ''' Works out the pixel rectangle that overlays may cover. It is the whole control, limited to the
  ''' provider's Area when one is set. Then, for each visible WMS service, it fetches or reuses an
  ''' image of that rectangle and draws it at its top-left corner.
  ''' </summary>
  Private Sub DrawOverlayImagesOnMap(ByRef oGraphic As Graphics, Force As Boolean)

    Dim _MapSRS As String = "EPSG:3857"

    Dim _Koord As PointLatLng
    Dim _Point As GPoint

    Dim _Area_MinX As Integer = 0
    Dim _Area_MinY As Integer = 0
    Dim _Area_MaxY As Integer = GMapControl.Height
    Dim _Area_MaxX As Integer = GMapControl.Width

    ' The Area's bottom-left and top-right corners are converted to pixels. Only the sides that
    ' can pass the control's edge are clamped. For example, on an 800 by 600 control, a
    ' bottom-left corner at (-50,650) gives MinX 0 and MaxY 600.
    If GMapControl.MapProvider.Area.HasValue = True Then
      _Koord = New PointLatLng(GMapControl.MapProvider.Area.Value.Bottom, GMapControl.MapProvider.Area.Value.Left)
      _Point = GMapControl.FromLatLngToLocal(_Koord)
      _Area_MinX = CInt(_Point.X)
      _Area_MaxY = CInt(_Point.Y)

      If _Area_MinX < 0 Then _Area_MinX = 0
      If _Area_MaxY > GMapControl.Height Then _Area_MaxY = GMapControl.Height

      _Koord = New PointLatLng(GMapControl.MapProvider.Area.Value.Top, GMapControl.MapProvider.Area.Value.Right)
      _Point = GMapControl.FromLatLngToLocal(_Koord)
      _Area_MaxX = CInt(_Point.X)
      _Area_MinY = CInt(_Point.Y)

      If _Area_MinY < 0 Then _Area_MinY = 0
      If _Area_MaxX > GMapControl.Width Then _Area_MaxX = GMapControl.Width

    End If

    ' A negative width or height means the provider area lies fully outside the view, so nothing
    ' is drawn.
    If _Area_MaxY - _Area_MinY < 0 Then
      Exit Sub
    End If

    If _Area_MaxX - _Area_MinX < 0 Then
      Exit Sub
    End If

    ' The pixel corners are converted back to longitude and latitude. This gives the WGS84 extent
    ' that is tested for intersection and requested from each service.
    _Koord = GMapControl.FromLocalToLatLng(_Area_MinX, _Area_MaxY)
    Dim _WGS84_MinX As Double = _Koord.Lng
    Dim _WGS84_MinY As Double = _Koord.Lat

    _Koord = GMapControl.FromLocalToLatLng(_Area_MaxX, _Area_MinY)
    Dim _WGS84_MaxX As Double = _Koord.Lng
    Dim _WGS84_MaxY As Double = _Koord.Lat

    ' The request SRS is built from the EPSG code stored for the current provider, so the overlays
    ' match the projection of the tiles.
    _MapSRS = "EPSG:" & GMapMaps.GetMapProviderEPSG(GMapControl.MapProvider.Id.ToString)

    ' Services are handled in their sort order, so later services are drawn over earlier ones.
    For Each _WMSServiceKey As String In WMSServices.GetWMSServiceKeysSortedByIDSort

      If Not Me.IsOverlayVisible(_WMSServiceKey) Then
        Continue For
      End If

      Dim _WMSService As clsWMSService = WMSServices.GetWMSServiceByKey(_WMSServiceKey)

      Dim _Extent_WGS84 As New Extent(_WGS84_MinX, _WGS84_MinY, _WGS84_MaxX, _WGS84_MaxY)
      If CType(_WMSService.ServiceExtentWGS84, Extent).Intersects(_Extent_WGS84) = False Then
        'Der Layer liegt nicht im sichtbaren Bereich
        Continue For
      End If

      ' Force clears the cached image after a zoom or move. An unchanged view reuses the image
      ' that is already loaded.
      If Force = True Then
        _WMSService.ClearImage()
      End If

      If _WMSService.ImageValid = False Then
        With _WMSService
          .SRS = _MapSRS
          ' The image is requested at exactly the pixel size of the drawing area, so it is drawn
          ' without scaling.
          .SetSize(_Area_MaxX - _Area_MinX, _Area_MaxY - _Area_MinY)

          Call .SetArea(_Extent_WGS84, cProj4WGS, False)
        End With
      End If

      ' Scale limits apply only when they are above zero. An image scale outside the limits hides
      ' the layer but keeps its image.
      If _WMSService.ScaleHint_Image > _WMSService.ScaleHint_Max AndAlso _WMSService.ScaleHint_Max > 0 Then
        Continue For
      End If

      If _WMSService.ScaleHint_Image < _WMSService.ScaleHint_Min AndAlso _WMSService.ScaleHint_Min > 0 Then
        Continue For
      End If

      Dim _WMSService_Image As Image = _WMSService.Image

      If _WMSService_Image Is Nothing Then
        Continue For
      End If

      ' The second validity check skips images that are not yet valid after the request above, so
      ' only finished images are drawn.
      If _WMSService.ImageValid = False Then
        Continue For
      End If

      oGraphic.DrawImage(_WMSService_Image, _Area_MinX, _Area_MinY)
    Next

  End Sub

  ''' <summary>
  ''' The access mode is rechecked first, because CacheOnly becomes ServerAndCache as soon as a
  ''' connection is known. The icons and tooltips then show the final mode.
  ''' </summary>
  Private Sub RefreshStatus()

    If _HasWebConnection = True And GMapControl.Manager.Mode = AccessMode.CacheOnly Then
      GMapControl.Manager.Mode = AccessMode.ServerAndCache
    End If

    Dim _CheckWebConnectionText As String

    If _App.Optionen.LocalizationSettings.IsNoCheckWebConnection = True Then
      _CheckWebConnectionText = "Internetprüfung nicht durchgeführt"
    Else
      If _HasWebConnection = True Then
        _CheckWebConnectionText = "Internetprüfung durchgeführt, Ergebnis: Internetverbindung verfügbar"
      Else
        _CheckWebConnectionText = "Internetprüfung durchgeführt, Ergebnis: Internetverbindung nicht verfügbar"
      End If
    End If

    ' A proxy note is appended whenever a proxy object is set, whatever the outcome of the
    ' connection check.
    If _App.Optionen.ProxySettings.Proxy.Proxy IsNot Nothing Then
      _CheckWebConnectionText &= ", Proxy-Einstellungen gesetzt"
    End If

    Select Case GMapControl.Manager.Mode
      Case AccessMode.ServerAndCache, AccessMode.ServerOnly

        stlConnection.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.GlobalInter)
        stlConnection.ToolTipText = "Lade Kartenkacheln aus dem Internet (" & _CheckWebConnectionText.Trim & ")"


      Case AccessMode.CacheOnly

        stlConnection.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DatabaseOffline)
        stlConnection.ToolTipText = "Lade keine Kartenkacheln aus dem Internet (" & _CheckWebConnectionText.Trim & ")"


    End Select

    Dim _Text As String

    ' The cache icon is chosen from the runtime type of the primary cache. Server databases show
    ' the connection text, and file caches show the folder or the database file inside it.
    Select Case GMapControl.Manager.Mode
      Case AccessMode.ServerAndCache, AccessMode.CacheOnly
        If GMapControl.Manager.PrimaryCache IsNot Nothing Then

          If TypeOf (GMapControl.Manager.PrimaryCache) Is GMap.NET.CacheProviders.MsSQLPureImageCache Then

            stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DataBase_SQLServer)
            stlCacheDataBase.ToolTipText = "SQL Server Kartencache: " & ServerCacheConnectionStringText

          ElseIf TypeOf (GMapControl.Manager.PrimaryCache) Is GMap.NET.CacheProviders.OraclePureImageCache Then

            stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DatabaseOracleGrid)
            stlCacheDataBase.ToolTipText = "Oracle Kartencache: " & ServerCacheConnectionStringText

          ElseIf TypeOf (GMapControl.Manager.PrimaryCache) Is GMap.NET.CacheProviders.PostgreSQLPureImageCache Then

            stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DatabasePostgre)
            stlCacheDataBase.ToolTipText = "PostGreSQL Kartencache: " & ServerCacheConnectionStringText

          ElseIf TypeOf (GMapControl.Manager.PrimaryCache) Is GMap.NET.CacheProviders.MsSQLCePureImageCache Then

            stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetMimeImage(".sdf")
            stlCacheDataBase.ToolTipText = "Datei Kartencache: " & FileCacheFolder

          ElseIf TypeOf (GMapControl.Manager.PrimaryCache) Is GMap.NET.CacheProviders.AccessPureImageCache Then

            stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetMimeImage(".mdb")
            _Text = FileCacheFolder
            ' A separator is added only when it is missing. For example, the folder "Tiles"
            ' becomes "Tiles\TileDBv3\Data.mdb", and "Tiles\" gives the same result.
            If _Text.EndsWith("\") = False Then
              _Text &= "\"
            End If
            _Text &= "TileDBv3\Data.mdb"
            stlCacheDataBase.ToolTipText = "Datei Kartencache: " & _Text


          ElseIf TypeOf (GMapControl.Manager.PrimaryCache) Is GMap.NET.CacheProviders.SQLitePureImageCache Then

            stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetMimeImage(".sqlite")
            _Text = FileCacheFolder
            If _Text.EndsWith("\") = False Then
              _Text &= "\"
            End If
            _Text &= "TileDBv3\Data.db"
            stlCacheDataBase.ToolTipText = "Datei Kartencache: " & _Text

          End If

        Else
          stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DatabaseOffline)
          stlCacheDataBase.ToolTipText = "Kein Kartencache festgelegt"
        End If

      ' In ServerOnly the cache is reported as not in use, even if a primary cache object is still
      ' assigned.
      Case AccessMode.ServerOnly
        stlCacheDataBase.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DatabaseOffline)
        stlCacheDataBase.ToolTipText = "Kartencache wird nicht verwendet"

    End Select

  End Sub

#End Region

#Region "Event Map"

  ''' <summary>
  ''' Also wired to OnMapDrag and OnMapZoomChanged in InitControl. In edit mode every view change
  ''' drops the selected vertex and rebuilds the edit points through SetUserEditPoints. It then
  ''' forces a repaint so the handles match the new view.
  ''' </summary>
  Private Sub Map_Drag() Handles GMapControl.LocationChanged

    Select Case _MapFunction
      Case clsMap.eMapFunction.EditFeatures
        _User_Edit_Point_Index = -1
        SetUserEditPoints()
        _User_Drawing = True

        GMapControl.Invalidate()


    End Select

  End Sub

  Private Sub GMapControl_OnTileLoadComplete(ElapsedMilliseconds As Long) Handles GMapControl.OnTileLoadComplete

  End Sub

#End Region

End Class
