' Feeds caller-supplied polygon, line and point geometries into the map's DotSpatial layers, reads
' user-drawn shapes back out, and builds, hides and disposes the form. InitMapData creates the
' feature sets and layers that the geometry setters fill later, so it has to run before any
' setter, and it also clears the shared target projection _Geom_PROJ4. After that, the first
' geometry passed to any setter fixes _Geom_PROJ4, and each later geometry in a different system
' is reprojected into it before it is drawn. Each setter also widens the shared zoom extents, and
' UserGeometries returns the user's shapes in WGS 84 coordinates. Closing without an OK result
' only hides the form, so the explicit Dispose overload is what releases it.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.Options
Imports NORNERIO.Standard.GIS
Imports System.IO
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Topology
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports GMap
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Ressourcen16
Imports GMap.NET.WindowsForms
Imports GMap.NET
Imports GMap.NET.MapProviders

#End Region

Partial Public Class frmMap
   Inherits System.Windows.Forms.Form

#Region "Property"

#Region "Privat"

   Dim _MagicMaps As New NORNERIO.Standard.TourExplorer.clsTourExplorer
   ''' <summary>
   ''' The form starts in plain map mode with the pan tool active; the control mode set here is
   ''' overwritten by the constructor argument.
   ''' </summary>
   Dim _MapModus As clsMap.eMapModus = clsMap.eMapModus.Map
   Dim _MapFunction As clsMap.eMapFunction = clsMap.eMapFunction.Pan
   Dim _MapControlModus As clsMap.eMapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
   Dim _MapClickPoint As New System.Drawing.Point
   ''' <summary>
   ''' PROJ4 string of the map's coordinate system; UserGeometries treats it as the source
   ''' projection of the user-drawn features.
   ''' </summary>
   Dim _MapPROJ4 As String = ""
   Dim _WMS_Gruppe As String = "Topographische Karte"
   Dim _Maps_InterpolationMode As InterpolationMode = InterpolationMode.HighQualityBilinear
   Dim _MagicMapsMap As String = ""
   ''' <summary>
   ''' Set by FormClosing when it hides the form instead of letting it close.
   ''' </summary>
   Dim _IsClosing As Boolean = False
   ''' <summary>
   ''' Raised while InitMapData rebuilds the layers and then set back to the value it had before the
   ''' rebuild.
   ''' </summary>
   Dim _IsLoadingNewMap As Boolean = False
   Dim _IsShowBundeslaender As Boolean = True
   Dim _IsLoaded As Boolean = True
   Dim _ApplyCoordinates As Boolean = False
   Dim _ApplyGeometries As Boolean = False
   Dim _IsPMFInit As Boolean = False

#Region "Tool"

   'Zeichenbefehle
   Dim _AllowUserDrawPoints As Boolean = False
   Dim _AllowUserDrawRects As Boolean = False
   Dim _AllowUserDrawLines As Boolean = False
   Dim _AllowUserDrawPolygons As Boolean = False
   Dim _AllowUserDrawOnlyOne As Boolean = True
   ''' <summary>
   ''' Screen positions in pixels (System.Drawing.Point), not map coordinates.
   ''' </summary>
   Dim _User_Points As New List(Of System.Drawing.Point)
   ''' <summary>
   ''' The pen colour also styles the user layers, but only as it stands when InitMapData builds
   ''' their symbolizers; a later change has no effect until the next InitMapData.
   ''' </summary>
   Dim _User_Pen_Color As Color = Color.Red
   Dim _User_Pen_DashStyle As DashStyle = DashStyle.Dash
   Dim _User_Pen_Width As Single = 2
   Dim _User_Drawing As Boolean = False
   ''' <summary>
   ''' Target projection for all caller-supplied geometries; while it is unset, the next geometry's
   ''' own PROJ4 becomes the target. Geom_Polygons, Geom_Lines and Geom_Points share it, and only
   ''' InitMapData resets it.
   ''' </summary>
   Dim _Geom_PROJ4 As String = ""

#End Region

#Region "Feature Set"

#End Region

#Region "Layer"

#End Region

#End Region

#End Region

#Region "Funktionen"

#Region "Geometrie"

   ''' <summary>
   ''' Replaces the caller's polygons: each one is reprojected if needed, drawn with its own
   ''' symbolizer, added to the zoom extents and given a red marker at its centre point in a
   ''' separate point layer.
   ''' </summary>
   Public WriteOnly Property Geom_Polygons As List(Of clsGeometry)
      Set(ByVal value As List(Of clsGeometry))
         Dim FunctionNeu As New NORNERIO.Standard.GIS.clsFunctions
         Try
            _Geom_Polygons = value

            ' The polygon features and their centre markers are removed here; the zoom extents
            ' keep growing across repeated calls.
            _FeatureSet_Polygons.Features.Clear()
            _FeatureSet_Polygon_Points.Features.Clear()

            ' A Nothing list makes Count throw, which lands in the outer Catch after the features
            ' have already been cleared; a single failing geometry only skips itself through the
            ' inner Catch.
            For i = 0 To _Geom_Polygons.Count - 1
               Try

               Dim Geometry = _Geom_Polygons.Item(i)

               ' Example: if the first polygon carries a UTM PROJ4 string and a later one a WGS 84
               ' string, the later polygon is projected into UTM and its PROJ4 is then set to the
               ' UTM string.
               If _Geom_PROJ4 = "" Then
                  _Geom_PROJ4 = Geometry.PROJ4
                  _FeatureSet_Polygons.ProjectionString = _Geom_PROJ4
                  _FeatureSet_Polygon_Points.ProjectionString = _Geom_PROJ4
               Else
                  ' CoordSys is a shared helper object: loading the geometry's PROJ4 into it is
                  ' what lets IsEqual compare that system with the target string.
                  _App.NetObjects.CoordSys.FromPROJ4String(Geometry.PROJ4)
                  If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then
                     _App.NetObjects.Projection.ProjectGeometry(Geometry.Geometry, Geometry.PROJ4, _Geom_PROJ4)
                     Geometry.PROJ4 = _Geom_PROJ4
                  End If
               End If

               ' FillPercent holds a HatchStyle; every value other than Horizontal is drawn as
               ' that hatch over a transparent base fill.
               If Geometry.FillPercent = HatchStyle.Horizontal Then

                  'Füllung Horizontal = volflächig

                  Dim oSymbolizer As New PolygonSymbolizer
                  With oSymbolizer
                     .OutlineSymbolizer.SetOutline(Geometry.LineColor, Geometry.LineWidth)
                     .SetFillColor(Geometry.FillColor)
                  End With

                  ' The layer's DataSet is the _FeatureSet_Polygons instance created in
                  ' InitMapData, so the features cleared above and the ones added here are the
                  ' same collection.
                  Dim poly As IFeature = _Layer_Polygons.DataSet.AddFeature(Geometry.Geometry)
                  ' NumRows - 1 addresses the feature appended on the previous line, so each
                  ' polygon gets its own symbolizer instead of the layer-wide one.
                  _Layer_Polygons.SetShapeSymbolizer(_Layer_Polygons.DataSet.NumRows - 1, oSymbolizer)
               Else

                  'Füllung Schraffur

                  Dim oSymbolizer As New PolygonSymbolizer(Color.Transparent, Geometry.LineColor, Geometry.LineWidth)
                  With oSymbolizer

                     ' The hatch paints FillColor on a transparent background, and the outline
                     ' fill is set to LineColor so the border matches the requested line colour.
                     .Patterns.Add(New DotSpatial.Symbology.HatchPattern(Geometry.FillPercent, Geometry.FillColor, Color.Transparent))
                     .OutlineSymbolizer.SetFillColor(Geometry.LineColor)
                  End With

                  Dim poly As IFeature = _Layer_Polygons.DataSet.AddFeature(Geometry.Geometry)
                  _Layer_Polygons.SetShapeSymbolizer(_Layer_Polygons.DataSet.NumRows - 1, oSymbolizer)
               End If

               ' _Geom_ZoomExtent only collects geometries flagged IsZoomTo and is reset by
               ' ClearZoomExtent; _Geom_ZoomExtent_All collects every geometry and is not touched
               ' by ClearZoomExtent.
               If Geometry.IsZoomTo Then
                  If _Geom_ZoomExtent Is Nothing Then
                     _Geom_ZoomExtent = New Extent(Geometry.Geometry.EnvelopeInternal)
                  Else
                     ExpandExtent(_Geom_ZoomExtent, Geometry.Geometry)
                  End If
               End If

               If _Geom_ZoomExtent_All Is Nothing Then
                  _Geom_ZoomExtent_All = New Extent(Geometry.Geometry.EnvelopeInternal)
               Else
                  ExpandExtent(_Geom_ZoomExtent_All, Geometry.Geometry)
               End If

               Dim p As NetTopologySuite.Geometries.Coordinate
               ' The marker outline is LineWidth + 3, so a polygon outlined 2 wide gets a red
               ' centre marker with an outline of 5.
               p = FunctionNeu.GetCenterPoint(Geometry.Geometry)

               Dim oPointSymbolizer As New PointSymbolizer
               With oPointSymbolizer

                  .SetFillColor(Color.Red)
                  .SetOutline(Color.Red, Geometry.LineWidth + 3)
               End With

               ' Markers go into _Layer_Polygons_Points, which InitMapData adds after the polygon
               ' and line layers, so they are drawn above them.
               Dim CenterFeature As IFeature = _Layer_Polygons_Points.DataSet.AddFeature(New NetTopologySuite.Geometries.Point(p.X, p.Y))
               _Layer_Polygons_Points.SetShapeSymbolizer(_Layer_Polygons_Points.DataSet.NumRows - 1, oPointSymbolizer)
               Catch exItem As Exception
               End Try
            Next

         Catch ex As Exception
         End Try

      End Set
   End Property

   ''' <summary>
   ''' Follows the same flow as Geom_Polygons, applied to lines: projection check, a symbolizer per
   ''' line, extent updates and a red centre marker in _Layer_PolyLines_Points.
   ''' </summary>
   Public WriteOnly Property Geom_Lines As List(Of clsGeometry)
      Set(ByVal value As List(Of clsGeometry))
         Dim FunctionNeu As New NORNERIO.Standard.GIS.clsFunctions
         Try
            _Geom_Lines = value

            _FeatureSet_PolyLines.Features.Clear()
            _FeatureSet_PolyLine_Points.Features.Clear()

            For i = 0 To _Geom_Lines.Count - 1
               Try

               Dim Geometry = _Geom_Lines.Item(i)

               If _Geom_PROJ4 = "" Then
                  _Geom_PROJ4 = Geometry.PROJ4
                  _FeatureSet_PolyLines.ProjectionString = _Geom_PROJ4
                  _FeatureSet_PolyLine_Points.ProjectionString = _Geom_PROJ4
               Else
                  _App.NetObjects.CoordSys.FromPROJ4String(Geometry.PROJ4)
                  If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then
                     _App.NetObjects.Projection.ProjectGeometry(Geometry.Geometry, Geometry.PROJ4, _Geom_PROJ4)
                     Geometry.PROJ4 = _Geom_PROJ4
                  End If
               End If

               ' Fill and outline both use LineColor, so a line and its border share one colour,
               ' and the width comes from the geometry.
               Dim oLineSymbolizer As New DotSpatial.Symbology.LineSymbolizer
               With oLineSymbolizer

                  .SetFillColor(Geometry.LineColor)
                  .SetOutline(Geometry.LineColor, Geometry.LineWidth)
               End With

               Dim Line As IFeature = _Layer_PolyLines.DataSet.AddFeature(Geometry.Geometry)
               ' NumRows - 1 again addresses the line that was just appended.
               _Layer_PolyLines.SetShapeSymbolizer(_Layer_PolyLines.DataSet.NumRows - 1, oLineSymbolizer)

               If Geometry.IsZoomTo Then
                  If _Geom_ZoomExtent Is Nothing Then
                     _Geom_ZoomExtent = New Extent(Geometry.Geometry.EnvelopeInternal)
                  Else
                     ExpandExtent(_Geom_ZoomExtent, Geometry.Geometry)
                  End If
               End If

               If _Geom_ZoomExtent_All Is Nothing Then
                  _Geom_ZoomExtent_All = New Extent(Geometry.Geometry.EnvelopeInternal)
               Else
                  ExpandExtent(_Geom_ZoomExtent_All, Geometry.Geometry)
               End If

               Dim p As NetTopologySuite.Geometries.Coordinate
               p = FunctionNeu.GetCenterPoint(Geometry.Geometry)

               Dim oPointSymbolizer As New DotSpatial.Symbology.PointSymbolizer
               With oPointSymbolizer

                  .SetFillColor(Color.Red)
                  ' Example: a line of width 1 gets a marker outline of 4.
                  .SetOutline(Color.Red, Geometry.LineWidth + 3)
               End With

               Dim PointFeature As IFeature = _Layer_PolyLines_Points.DataSet.AddFeature(New NetTopologySuite.Geometries.Point(p.X, p.Y))
               _Layer_PolyLines_Points.SetShapeSymbolizer(_Layer_PolyLines_Points.DataSet.NumRows - 1, oPointSymbolizer)
               Catch exItem As Exception
               End Try
            Next

         Catch ex As Exception
         End Try
      End Set
   End Property

   ''' <summary>
   ''' Points get no centre marker; apart from that, they go through the same projection and extent
   ''' handling as polygons and lines.
   ''' </summary>
   Public WriteOnly Property Geom_Points As List(Of clsGeometry)
      Set(ByVal value As List(Of clsGeometry))
         Try
            _Geom_Points = value

            _FeatureSet_Points.Features.Clear()

            For i = 0 To _Geom_Points.Count - 1
               Try

               Dim Geometry = _Geom_Points.Item(i)

               If _Geom_PROJ4 = "" Then
                  _Geom_PROJ4 = Geometry.PROJ4
                  ' Only _FeatureSet_Points is given a projection string here; at this point
                  ' Geometry.PROJ4 equals the newly stored _Geom_PROJ4.
                  _FeatureSet_Points.ProjectionString = Geometry.PROJ4
               Else
                  _App.NetObjects.CoordSys.FromPROJ4String(Geometry.PROJ4)
                  If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then
                     _App.NetObjects.Projection.ProjectGeometry(Geometry.Geometry, Geometry.PROJ4, _Geom_PROJ4)
                     Geometry.PROJ4 = _Geom_PROJ4
                  End If
               End If

               ' FillColor becomes the ellipse colour and LineWidth becomes its symbol size.
               Dim oPointSymbolizer As New PointSymbolizer(Geometry.FillColor, PointShape.Ellipse, Geometry.LineWidth)

               Dim poly As IFeature = _Layer_Points.DataSet.AddFeature(Geometry.Geometry)
               _Layer_Points.SetShapeSymbolizer(_Layer_Points.DataSet.NumRows - 1, oPointSymbolizer)

               If Geometry.IsZoomTo Then
                  If _Geom_ZoomExtent Is Nothing Then
                     _Geom_ZoomExtent = New Extent(Geometry.Geometry.EnvelopeInternal)
                  Else
                     ExpandExtent(_Geom_ZoomExtent, Geometry.Geometry)
                  End If
               End If

               If _Geom_ZoomExtent_All Is Nothing Then
                  ' A single point has a zero-size envelope, so an extent built from one point
                  ' alone has neither width nor height.
                  _Geom_ZoomExtent_All = New Extent(Geometry.Geometry.EnvelopeInternal)
               Else
                  ExpandExtent(_Geom_ZoomExtent_All, Geometry.Geometry)
               End If
               Catch exItem As Exception
               End Try
            Next

         Catch ex As Exception
         End Try
      End Set
   End Property

   ''' <summary>
   ''' Counts the user-drawn features across the three user feature sets; for example, 2 points, 1
   ''' line and 0 polygons give 3.
   ''' </summary>
   Public ReadOnly Property UserGeometrieCount As Integer
      Get
         Dim _Count As Integer = 0
         _Count += _FeatureSet_User_Lines.Features.Count
         _Count += _FeatureSet_User_Points.Features.Count
         _Count += _FeatureSet_User_Polygons.Features.Count
         Return _Count
      End Get
   End Property

   ''' <summary>
   ''' Returns the user-drawn points, then the lines, then the polygons. Each one is written to a
   ''' string by GeometryToString and parsed back with StringToGeometry, and the parsed geometry is
   ''' what gets projected and returned.
   ''' </summary>
   Public ReadOnly Property UserGeometries As List(Of Geometry)
      Get
         Dim _Geoms As New List(Of Geometry)
         Dim _wkt As String
         Dim _compare As Boolean = False
         Dim _Geom As Geometry

         ' Projection is skipped when the map already uses WGS 84 (EPSG 4326); otherwise each
         ' geometry is projected from _MapPROJ4 to _WGSPROJ4.
         _App.NetObjects.CoordSys.FromPROJ4String(_MapPROJ4)
         If _App.NetObjects.CoordSys.EPSG <> 4326 Then _compare = True

         If _FeatureSet_User_Points.Features.Count > 0 Then
            For Each _Feature As Feature In _FeatureSet_User_Points.Features

               _wkt = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(_Feature.BasicGeometry)
               _Geom = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(_wkt)

               If _compare Then
                  ' A geometry whose projection returns False is left out, so the result can hold
                  ' fewer items than UserGeometrieCount.
                  If _App.NetObjects.Projection.ProjectGeometry(_Geom, _MapPROJ4, _WGSPROJ4) Then
                     _Geoms.Add(_Geom)
                  End If
               Else
                  _Geoms.Add(_Geom)
               End If
            Next
         End If

         If _FeatureSet_User_Lines.Features.Count > 0 Then
            For Each _Feature As Feature In _FeatureSet_User_Lines.Features

               _wkt = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(_Feature.BasicGeometry)
               _Geom = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(_wkt)

               If _compare Then
                  If _App.NetObjects.Projection.ProjectGeometry(_Geom, _MapPROJ4, _WGSPROJ4) Then
                     _Geoms.Add(_Geom)
                  End If
               Else
                  _Geoms.Add(_Geom)
               End If
            Next
         End If

         If _FeatureSet_User_Polygons.Features.Count > 0 Then
            For Each _Feature As Feature In _FeatureSet_User_Polygons.Features

               _wkt = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(_Feature.BasicGeometry)
               _Geom = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(_wkt)

               If _compare Then
                  If _App.NetObjects.Projection.ProjectGeometry(_Geom, _MapPROJ4, _WGSPROJ4) Then
                     _Geoms.Add(_Geom)
                  End If
               Else
                  _Geoms.Add(_Geom)
               End If
            Next
         End If

         ' With no user features the list is empty rather than Nothing.
         Return _Geoms
      End Get
   End Property

#End Region

   ''' <summary>
   ''' The next IsZoomTo geometry then starts a fresh extent from its own envelope instead of
   ''' expanding the old one.
   ''' </summary>
   Public Sub ClearZoomExtent()
      _Geom_ZoomExtent = Nothing
   End Sub

#End Region

#Region "New / Dispose"

   ''' <summary>
   ''' Sets up the toolbar and status UI, stores the application and control mode, runs
   ''' InsertBundeslaender and SetNewBundesland, and builds the layers through InitMapData; any
   ''' failure is shown in a message box that names frmMap.New.
   ''' </summary>
   Public Sub New(ByVal Application As clsApplication, ByVal MapControlModus As clsMap.eMapControlModus)

      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      Try
         _IsLoaded = True
         Dim Ressources As New NORNERIO.Standard.Ressourcen16.clsRessources

         ' Cancel is the default result, so closing the form without setting OK takes the hide
         ' path in FormClosing.
         Me.DialogResult = Windows.Forms.DialogResult.Cancel

         Map.Dock = DockStyle.Fill
         OverViewMap.Dock = DockStyle.Fill
         SearchPlaces.Dock = DockStyle.Fill
         KryptonSplitContainer.Panel1Collapsed = True

         cmdZoomIn.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Search)
         cmdZoomOut.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Cancel)
         cmdZoomAll.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Earth)
         cmdSetPoint.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Add)
         cmdDeletePoint.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Delete)
         cmdSeachOrt.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.View)
         cmdPan.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Zoom)
         cmdRefreshPic.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Velonews)
         cmdSavePicture.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Copy)
         cmdSavePictureEx.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Copy)
         cmdVectorVisible.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.ZeigeDoppelboden)

         cmdApply.Image = Ressources.GetImage(NORNERIO.Standard.Ressourcen16.eIcons.Error)
         cmdApply.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
         cmdApply.TextImageRelation = TextImageRelation.ImageBeforeText

         stlRasterItem.Text = ""
         stlMap.Text = ""
         stlCoordinates.Text = ""
         stlReferenzsystem.Text = ""
         stlRegion.Text = ""

         Me.Cursor = Cursors.Hand

         ' _App has to be assigned before the calls below that read it, such as SetNewBundesland
         ' and OverViewMap.
         _App = Application
         _MapControlModus = MapControlModus
         KryptonManager = _App.System.KryptonManager
         _Optionen = New NORNERIO.MultiBaseCS.BaseClasses.clsOptionen(_App)

         OverViewMap.Application = _App

         InsertBundeslaender()
         SetNewBundesland(_App.System.Bundesland)
         InitMapData()
         Me.Size = New Size(1000, 700)

      Catch ex As Exception
         ' Inside this constructor, Application is the clsApplication parameter rather than the
         ' WinForms Application class, so the title comes from its Version.
         MessageBox.Show("Es ist ein Fehler aufgetreten." + vbNewLine + vbNewLine +
                         "Prozedur: frmMap.New" +
                         vbNewLine + "Error: " + ex.Message,
                         Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try

   End Sub

   ''' <summary>
   ''' Recreates all nine feature sets and layers and gives layer-wide symbolizers to the user
   ''' layers and _Layer_Fundpunkt; the caller layers instead receive per-feature symbolizers from
   ''' the Geom_ setters.
   ''' </summary>
   Public Sub InitMapData()
      Dim oLoadingNewMap As Boolean = _IsLoadingNewMap
      Try
         _IsLoadingNewMap = True

         ' Clearing the layers drops every geometry drawn so far, so the setters have to be called
         ' again to show them.
         Map.Layers.Clear()

         ' Layers are added bottom to top, with polygons first and points and _Layer_Fundpunkt
         ' last, so point symbols are drawn above lines and areas.
         _FeatureSet_Polygons = New FeatureSet(FeatureType.Polygon)
         _Layer_Polygons = Map.Layers.Add(_FeatureSet_Polygons)

         _FeatureSet_User_Polygons = New FeatureSet(FeatureType.Polygon)
         _Layer_User_Polygons = Map.Layers.Add(_FeatureSet_User_Polygons)

         _FeatureSet_PolyLines = New FeatureSet(FeatureType.Line)
         _Layer_PolyLines = Map.Layers.Add(_FeatureSet_PolyLines)

         _FeatureSet_User_Lines = New FeatureSet(FeatureType.Line)
         _Layer_User_Lines = Map.Layers.Add(_FeatureSet_User_Lines)

         _FeatureSet_Polygon_Points = New FeatureSet(FeatureType.Point)
         _Layer_Polygons_Points = Map.Layers.Add(_FeatureSet_Polygon_Points)

         _FeatureSet_PolyLine_Points = New FeatureSet(FeatureType.Point)
         _Layer_PolyLines_Points = Map.Layers.Add(_FeatureSet_PolyLine_Points)

         _FeatureSet_Points = New FeatureSet(FeatureType.Point)
         _Layer_Points = Map.Layers.Add(_FeatureSet_Points)

         _FeatureSet_User_Points = New FeatureSet(FeatureType.Point)
         _Layer_User_Points = Map.Layers.Add(_FeatureSet_User_Points)

         _FeatureSet_Fundpunkt = New FeatureSet(FeatureType.Point)
         _Layer_Fundpunkt = Map.Layers.Add(_FeatureSet_Fundpunkt)

         Dim oPointSymbolizer As New PointSymbolizer
         With oPointSymbolizer

            ' Replaces the default first symbol with a 32 x 32 picture taken from the resources.
            .Symbols(0) = New PictureSymbol(My.Resources.Cursor_1)
            .Symbols(0).Size = New DotSpatial.Symbology.Size2D(32, 32)
         End With
         _Layer_Fundpunkt.Symbolizer = oPointSymbolizer

         Dim oPolygonSymbolizer As New PolygonSymbolizer
         With oPolygonSymbolizer

            .OutlineSymbolizer.SetFillColor(_User_Pen_Color)
            .OutlineSymbolizer.SetWidth(2)
            .SetFillColor(Color.Transparent)

            ' User polygons get a 2-wide outline and a 30 percent hatch in the pen colour over a
            ' transparent fill.
            .Patterns.Add(New DotSpatial.Symbology.HatchPattern(HatchStyle.Percent30, _User_Pen_Color, Color.Transparent))
         End With
         _Layer_User_Polygons.Symbolizer = oPolygonSymbolizer

         Dim oLineSymbolizer As New LineSymbolizer
         With oLineSymbolizer

            .SetFillColor(_User_Pen_Color)
            .SetWidth(2)
         End With
         _Layer_User_Lines.Symbolizer = oLineSymbolizer

         oPointSymbolizer = New PointSymbolizer
         With oPointSymbolizer

            .SetFillColor(_User_Pen_Color)
            .SetSize(New DotSpatial.Symbology.Size2D(10, 10))
         End With
         _Layer_User_Points.Symbolizer = oPointSymbolizer

         ' Clearing the target lets the next geometry setter adopt its first geometry's PROJ4 as
         ' the new target projection.
         _Geom_PROJ4 = ""

         ' Restores the caller's value rather than False, so a nested call does not end an outer
         ' load early.
         _IsLoadingNewMap = oLoadingNewMap
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' When the result is not OK, the close is cancelled and the form is only hidden, so it can be
   ''' shown again with its layers intact; with OK the close goes ahead.
   ''' </summary>
   Private Sub frmMap_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      If Me.Visible = False Then Exit Sub
      If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
         ' The window state is saved before it is forced back to Normal, so a maximised window is
         ' stored as maximised.
         _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "WindowState", CInt(Me.WindowState))
         _IsClosing = True
         If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
         End If
         e.Cancel = True
         Me.Visible = False
      End If

      If _frmWait IsNot Nothing Then
         _frmWait.Visible = False
      End If

      GC.Collect()
   End Sub

   ''' <summary>
   ''' This disposes the owned frmPMF window, the wait window and the form itself.
   ''' </summary>
   Public Overloads Sub Dispose()

      ' Setting the fields to Nothing after disposal lets later Nothing checks, such as the one in
      ' FormClosing, skip them.
      If _frmPMF IsNot Nothing Then
         _frmPMF.Dispose()
         _frmPMF = Nothing
      End If

      If _frmWait IsNot Nothing Then
         _frmWait.Visible = False
         _frmWait.Dispose()
         _frmWait = Nothing
      End If

      ' Called through an frmMap reference, this overload replaces the inherited parameterless
      ' Dispose; MyBase.Dispose then performs the normal form disposal.
      MyBase.Dispose()

      GC.Collect()

   End Sub


#End Region

End Class
