' Loads geometries onto the map form's DotSpatial layers and handles zooming and the end of an
' editing session. SetUserGeometrys replaces the user layers with WGS84 input reprojected into the
' shared working system _Geom_PROJ4, splitting multi-part geometries into one feature each.
' AddPolygons, AddLines and AddPoints replace the contents of their own layer from clsMapGeometry
' items with per-item styling. Whichever method runs while _Geom_PROJ4 is empty fixes it: WGS84
' for user geometries, the item's own PROJ4 string in the Add methods. The Add methods also grow
' _Geom_ZoomExtent and _Geom_ZoomExtent_All, and Apply_Geometry hides the form, raises
' ApplyCoordinates or ApplyGeometries and sets _DialogResult.
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports DotSpatial.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports System.Drawing.Drawing2D
Imports NetTopologySuite.IO

Partial Public Class frmMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Variablen"

#End Region

#Region "Klassen-Events"
#End Region

#Region "Methoden"

    ''' <summary>
    ''' Input geometries are taken to be in WGS84. Each one is added to the user line, point or
    ''' polygon feature set that matches its OGC type, with fixed colors per type.
    ''' </summary>
    Public Sub SetUserGeometrys(Geometrys As List(Of NetTopologySuite.Geometries.Geometry))

        ' Runs once before the loop, so the removal happens ahead of every AddFeature call below.
        ClearUserObjects(False)

        For Each Geometry In Geometrys
            Dim mGeom = _App.NetObjects.Factory.CreateGeometry(Geometry)

            ' Only fills an empty working system. A system already set by an earlier call stays in
            ' place, and the WGS84 input is projected into it below.
            If _Geom_PROJ4 = "" Then _Geom_PROJ4 = cProj4WGS

            ' All three user feature sets get the working system as ProjectionString on every
            ' pass, even though only one of them receives the current geometry.
            DirectCast(_FeatureSet_User_Polygons, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4
            DirectCast(_FeatureSet_User_Lines, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4
            DirectCast(_FeatureSet_User_Points, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4

            ' CoordSys is loaded with WGS84 and compared with the working system. ProjectGeometry
            ' runs only when the two differ, so with a WGS84 working system the geometry is added
            ' as it is.
            _App.NetObjects.CoordSys.FromPROJ4String(cProj4WGS)
            If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then _App.NetObjects.Projection.ProjectGeometry(mGeom, cProj4WGS, _Geom_PROJ4)
            ' Only the six listed OGC types are handled. Any other type, for example a
            ' GeometryCollection, matches no Case and is not drawn.
            Select Case mGeom.OgcGeometryType

                Case OgcGeometryType.LineString
                    _FeatureSet_User_Lines.AddFeature(mGeom)
                    Dim mLyrStyleLineSymbol As New LineSymbolizer
                    With mLyrStyleLineSymbol
                        .SetFillColor(Color.Transparent)
                        .SetOutline(Color.Blue, 1)
                    End With
                    ' NumRows - 1 is the last row of the layer's data set. It addresses the
                    ' feature just appended only while that data set is the one AddFeature wrote
                    ' to. After three adds NumRows is 3, so the symbolizer goes to index 2.
                    CType(_Layer_User_Lines, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_User_Lines, IFeatureLayer).DataSet.NumRows - 1, mLyrStyleLineSymbol)

                Case OgcGeometryType.MultiLineString
                    ' The Case guarantees mGeom is a MultiLineString, so the implicit narrowing
                    ' conversion from Geometry succeeds here.
                    Dim mGeomML As MultiLineString = mGeom
                    ' Each part becomes a separate feature with its own symbolizer, so a
                    ' MultiLineString of three parts adds three rows that are no longer grouped.
                    For i = 0 To mGeomML.Count - 1
                        Dim mLineString As LineString = mGeomML(i)
                        _FeatureSet_User_Lines.AddFeature(mLineString)
                        Dim mLyrStyleLineSymbol As New LineSymbolizer
                        With mLyrStyleLineSymbol
                            .SetFillColor(Color.Transparent)
                            .SetOutline(Color.Blue, 1)
                        End With
                        CType(_Layer_User_Lines, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_User_Lines, IFeatureLayer).DataSet.NumRows - 1, mLyrStyleLineSymbol)
                    Next

                ' Points get fixed styling regardless of input: a red ellipse of size 15 with a
                ' black outline of width 1.
                Case OgcGeometryType.Point
                    _FeatureSet_User_Points.AddFeature(mGeom)
                    Dim mLyrStylePointSymbol As New PointSymbolizer(Color.Red, PointShape.Ellipse, 15)
                    mLyrStylePointSymbol.SetOutline(Color.Black, 1)
                    CType(_Layer_User_Points, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_User_Points, IFeatureLayer).DataSet.NumRows - 1,
                                mLyrStylePointSymbol)

                Case OgcGeometryType.MultiPoint
                    Dim mGeomMP As MultiPoint = mGeom
                    For i = 0 To mGeomMP.Count - 1
                        _FeatureSet_User_Points.AddFeature(mGeomMP(i))
                        Dim mLyrStylePointSymbol As New PointSymbolizer(Color.Red, PointShape.Ellipse, 15)
                        mLyrStylePointSymbol.SetOutline(Color.Black, 1)
                        CType(_Layer_User_Points, IFeatureLayer).SetShapeSymbolizer(
                                CType(_Layer_User_Points, IFeatureLayer).DataSet.NumRows - 1,
                                    mLyrStylePointSymbol)
                    Next

                Case OgcGeometryType.Polygon
                    _FeatureSet_User_Polygons.AddFeature(mGeom)
                    ' A transparent base fill with a sparse Percent05 red hatch and a red outline
                    ' of width 2 leaves the map under the polygon visible.
                    Dim mLyrStylePolygonSymbol As New PolygonSymbolizer(Color.Transparent, Color.Red, 2)
                    With mLyrStylePolygonSymbol
                        .Patterns.Add(New HatchPattern(HatchStyle.Percent05, Color.Red, Color.Transparent))
                        .OutlineSymbolizer.SetFillColor(Color.Red)
                    End With
                    CType(_Layer_User_Polygons, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_User_Polygons, IFeatureLayer).DataSet.NumRows - 1,
                                mLyrStylePolygonSymbol)

                Case OgcGeometryType.MultiPolygon
                    Dim mGeomMP As MultiPolygon = mGeom
                    For i = 0 To mGeomMP.Count - 1
                        Dim mPolygon As Polygon = mGeomMP(i)
                        _FeatureSet_User_Polygons.AddFeature(mPolygon)
                        Dim mLyrStylePolygonSymbol As New PolygonSymbolizer(Color.Transparent, Color.Red, 2)
                        With mLyrStylePolygonSymbol
                            .Patterns.Add(New HatchPattern(HatchStyle.Percent05, Color.Red, Color.Transparent))
                            .OutlineSymbolizer.SetFillColor(Color.Red)
                        End With
                        CType(_Layer_User_Polygons, IFeatureLayer).SetShapeSymbolizer(
                                CType(_Layer_User_Polygons, IFeatureLayer).DataSet.NumRows - 1,
                                    mLyrStylePolygonSymbol)
                    Next
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Replaces the polygon layer with the given items, projecting each into the working system and
    ''' styling it from its own colors, width and FillPercent.
    ''' </summary>
    Public Sub AddPolygons(Geometrys As List(Of clsMapGeometry))

        ' A null list or a missing feature set returns at once, without clearing anything.
        If Geometrys Is Nothing Then Exit Sub
        If _FeatureSet_Polygons Is Nothing Then Exit Sub

        ' Existing polygons are removed first, so each call replaces the layer. The zoom extents
        ' are not reset here and keep growing across calls.
        _FeatureSet_Polygons.Features.Clear()

        For Each mMapGeometry In Geometrys
            If _Geom_PROJ4 = "" Then _Geom_PROJ4 = mMapGeometry.PROJ4

            DirectCast(_FeatureSet_Polygons, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4

            ' When the item's system differs from the working system, its geometry is projected.
            ' The item's PROJ4 is then rewritten, so the caller's clsMapGeometry object afterwards
            ' reports the working system.
            _App.NetObjects.CoordSys.FromPROJ4String(mMapGeometry.PROJ4)
            If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then
                _App.NetObjects.Projection.ProjectGeometry(mMapGeometry.Geometry, mMapGeometry.PROJ4, _Geom_PROJ4)
                DirectCast(_FeatureSet_Polygons, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4
                mMapGeometry.PROJ4 = _Geom_PROJ4
            End If

            ' FillPercent equal to HatchStyle.Horizontal selects a solid fill in FillColor. Any
            ' other HatchStyle value is drawn as that hatch over a transparent base, so Horizontal
            ' itself can never appear as a hatch.
            If mMapGeometry.FillPercent = HatchStyle.Horizontal Then
                Dim mLyrStylePolygonSymbol As New PolygonSymbolizer

                With mLyrStylePolygonSymbol
                    .OutlineSymbolizer.SetOutline(mMapGeometry.LineColor, mMapGeometry.LineWidth)
                    .SetFillColor(mMapGeometry.FillColor)
                End With

                ' The feature goes into _Layer_Polygons.DataSet, while the clearing above used
                ' _FeatureSet_Polygons. The NumRows - 1 index below relies on this data set's last
                ' row being the feature just added.
                Dim mFeature = _Layer_Polygons.DataSet.AddFeature(mMapGeometry.Geometry)
                CType(_Layer_Polygons, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_Polygons, IFeatureLayer).DataSet.NumRows - 1, mLyrStylePolygonSymbol)


            Else
                Dim mLyrStylePolygonSymbol As New PolygonSymbolizer(Color.Transparent, mMapGeometry.LineColor, mMapGeometry.LineWidth)

                With mLyrStylePolygonSymbol
                    .Patterns.Add(New HatchPattern(mMapGeometry.FillPercent, mMapGeometry.FillColor, Color.Transparent))
                    .OutlineSymbolizer.SetFillColor(mMapGeometry.LineColor)
                End With

                Dim mFeature = _Layer_Polygons.DataSet.AddFeature(mMapGeometry.Geometry)
                CType(_Layer_Polygons, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_Polygons, IFeatureLayer).DataSet.NumRows - 1, mLyrStylePolygonSymbol)
            End If

            ' The envelope is read in the working system. When that system is not WGS84, the
            ' corner variables are handed to ProjectPoint with WGS84 as the target before they
            ' feed the zoom extents.
            Dim MinX, MinY, MaxX, MaxY As Double

            MinX = mMapGeometry.Geometry.EnvelopeInternal.MinX
            MinY = mMapGeometry.Geometry.EnvelopeInternal.MinY
            MaxX = mMapGeometry.Geometry.EnvelopeInternal.MaxX
            MaxY = mMapGeometry.Geometry.EnvelopeInternal.MaxY

            _App.NetObjects.CoordSys.FromPROJ4String(_Geom_PROJ4)
            If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) = False Then
                _App.NetObjects.Projection.ProjectPoint(MinX, MinY, _Geom_PROJ4, cProj4WGS)
                _App.NetObjects.Projection.ProjectPoint(MaxX, MaxY, _Geom_PROJ4, cProj4WGS)
            End If

            ' Only items flagged IsZoomTo feed _Geom_ZoomExtent, but every item feeds
            ' _Geom_ZoomExtent_All. Example: item A (IsZoomTo, box 7,50 to 8,51) creates both
            ' extents; item B (not flagged, box 9,52 to 10,53) then reaches only ExpandExtent on
            ' _Geom_ZoomExtent_All.
            If mMapGeometry.IsZoomTo Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New Extent(MinX, MinY, MaxX, MaxY)
                Else
                    ExpandExtent(_Geom_ZoomExtent, MinX, MinY, MaxX, MaxY)
                End If
            End If

            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New Extent(MinX, MinY, MaxX, MaxY)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, MinX, MinY, MaxX, MaxY)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Replaces the line layer with the given items, following the same projection and extent steps
    ''' as AddPolygons.
    ''' </summary>
    Public Sub AddLines(Geometrys As List(Of clsMapGeometry))

        If Geometrys Is Nothing Then Exit Sub
        If _FeatureSet_PolyLines Is Nothing Then Exit Sub

        ' The feature set is cleared on each call, but the zoom extents carry over from earlier
        ' calls.
        _FeatureSet_PolyLines.Features.Clear()

        For Each mMapGeometry In Geometrys
            If _Geom_PROJ4 = "" Then _Geom_PROJ4 = mMapGeometry.PROJ4

            DirectCast(_FeatureSet_PolyLines, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4

            _App.NetObjects.CoordSys.FromPROJ4String(mMapGeometry.PROJ4)
            ' A reprojected item gets its PROJ4 rewritten to the working system, changing the
            ' caller's object.
            If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then
                _App.NetObjects.Projection.ProjectGeometry(mMapGeometry.Geometry, mMapGeometry.PROJ4, _Geom_PROJ4)
                DirectCast(_FeatureSet_PolyLines, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4
                mMapGeometry.PROJ4 = _Geom_PROJ4
            End If

            ' Both fill and outline use LineColor, so the item's FillColor has no effect on lines.
            Dim mLyrStyleLineSymbol As New LineSymbolizer
            With mLyrStyleLineSymbol
                .SetFillColor(mMapGeometry.LineColor)
                .SetOutline(mMapGeometry.LineColor, mMapGeometry.LineWidth)
            End With

            Dim mFeature = _Layer_PolyLines.DataSet.AddFeature(mMapGeometry.Geometry)
            CType(_Layer_PolyLines, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_PolyLines, IFeatureLayer).DataSet.NumRows - 1, mLyrStyleLineSymbol)

            ' Corners are taken in the working system and converted to WGS84 only when that system
            ' is not WGS84.
            Dim MinX, MinY, MaxX, MaxY As Double

            MinX = mMapGeometry.Geometry.EnvelopeInternal.MinX
            MinY = mMapGeometry.Geometry.EnvelopeInternal.MinY
            MaxX = mMapGeometry.Geometry.EnvelopeInternal.MaxX
            MaxY = mMapGeometry.Geometry.EnvelopeInternal.MaxY

            _App.NetObjects.CoordSys.FromPROJ4String(_Geom_PROJ4)
            If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) = False Then
                _App.NetObjects.Projection.ProjectPoint(MinX, MinY, _Geom_PROJ4, cProj4WGS)
                _App.NetObjects.Projection.ProjectPoint(MaxX, MaxY, _Geom_PROJ4, cProj4WGS)
            End If

            If mMapGeometry.IsZoomTo Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New Extent(MinX, MinY, MaxX, MaxY)
                Else
                    ExpandExtent(_Geom_ZoomExtent, MinX, MinY, MaxX, MaxY)
                End If
            End If

            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New Extent(MinX, MinY, MaxX, MaxY)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, MinX, MinY, MaxX, MaxY)
            End If

        Next


    End Sub

    ''' <summary>
    ''' Replaces the point layer with the given items, following the same projection and extent
    ''' steps as the other Add methods.
    ''' </summary>
    Public Sub AddPoints(Geometrys As List(Of clsMapGeometry))
        If Geometrys Is Nothing Then Exit Sub
        If _FeatureSet_Points Is Nothing Then Exit Sub

        _FeatureSet_Points.Features.Clear()

        For Each mMapGeometry In Geometrys
            If _Geom_PROJ4 = "" Then _Geom_PROJ4 = mMapGeometry.PROJ4

            ' Unlike the other Add methods, the set first gets the item's own PROJ4 string. It is
            ' replaced by the working system only when a reprojection runs, so with equal systems
            ' the item's string stays.
            DirectCast(_FeatureSet_Points, DotSpatial.Data.IReproject).ProjectionString = mMapGeometry.PROJ4

            _App.NetObjects.CoordSys.FromPROJ4String(mMapGeometry.PROJ4)
            If _App.NetObjects.CoordSys.IsEqual(_Geom_PROJ4) = False Then
                _App.NetObjects.Projection.ProjectGeometry(mMapGeometry.Geometry, mMapGeometry.PROJ4, _Geom_PROJ4)
                DirectCast(_FeatureSet_Points, DotSpatial.Data.IReproject).ProjectionString = _Geom_PROJ4
                mMapGeometry.PROJ4 = _Geom_PROJ4
            End If

            ' LineWidth serves as the ellipse size and FillColor as its fill. The black outline of
            ' width 1 is fixed.
            Dim mLyrStylePointSymbol As New PointSymbolizer(mMapGeometry.FillColor, PointShape.Ellipse, mMapGeometry.LineWidth)
            mLyrStylePointSymbol.SetOutline(Color.Black, 1)

            Dim mFeature = _Layer_Points.DataSet.AddFeature(mMapGeometry.Geometry)
            CType(_Layer_Points, IFeatureLayer).SetShapeSymbolizer(
                            CType(_Layer_Points, IFeatureLayer).DataSet.NumRows - 1, mLyrStylePointSymbol)

            ' A point's envelope has equal min and max, so both corners describe the same location
            ' and the extent it adds is a single point.
            Dim MinX, MinY, MaxX, MaxY As Double

            MinX = mMapGeometry.Geometry.EnvelopeInternal.MinX
            MinY = mMapGeometry.Geometry.EnvelopeInternal.MinY
            MaxX = mMapGeometry.Geometry.EnvelopeInternal.MaxX
            MaxY = mMapGeometry.Geometry.EnvelopeInternal.MaxY

            _App.NetObjects.CoordSys.FromPROJ4String(_Geom_PROJ4)
            If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) = False Then
                _App.NetObjects.Projection.ProjectPoint(MinX, MinY, _Geom_PROJ4, cProj4WGS)
                _App.NetObjects.Projection.ProjectPoint(MaxX, MaxY, _Geom_PROJ4, cProj4WGS)
            End If

            If mMapGeometry.IsZoomTo Then
                If _Geom_ZoomExtent Is Nothing Then
                    _Geom_ZoomExtent = New Extent(MinX, MinY, MaxX, MaxY)
                Else
                    ExpandExtent(_Geom_ZoomExtent, MinX, MinY, MaxX, MaxY)
                End If
            End If

            If _Geom_ZoomExtent_All Is Nothing Then
                _Geom_ZoomExtent_All = New Extent(MinX, MinY, MaxX, MaxY)
            Else
                ExpandExtent(_Geom_ZoomExtent_All, MinX, MinY, MaxX, MaxY)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Zooms to the combined extent of all added geometries, passing WGS84 as its system. It does
    ''' nothing while Geom_ZoomExtent_All_WGS84 is Nothing.
    ''' </summary>
    Private Sub ZoomToAll()
        Dim mExtent As Extent = Geom_ZoomExtent_All_WGS84
        If mExtent Is Nothing = False Then
            ZoomToRect(mExtent, cProj4WGS)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the GetTK25Item raster item under the centre of the current view, in _MapPROJ4
    ''' coordinates. If one is found, it is handled as if it had been double-clicked in the overview
    ''' map; otherwise nothing happens.
    ''' </summary>
    Private Sub ZoomAll()

        Dim mCoord As New Coordinate(Map.ViewExtents.Center.X, Map.ViewExtents.Center.Y)
        Dim mRasterItem As NORNERIO.Standard.GIS.clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(mCoord.X, mCoord.Y, _MapPROJ4)

        If IsNothing(mRasterItem) = False Then
            OverViewMap_RasterItemDoubleClick(mRasterItem)
        End If

    End Sub

    ''' <summary>
    ''' Both flags are reset first, so an early exit or a declined prompt leaves neither coordinates
    ''' nor geometries marked for applying.
    ''' </summary>
    Private Sub Apply_Geometry()
        _ApplyCoordinates = False
        _ApplyGeometries = False

        ' Modes other than these two do nothing.
        Select Case Me.MapControlModus

            Case clsMap.eMapControlModus.Fundpunktanzeige
                ' In Fundpunktanzeige mode, nothing happens unless AllowEdit is set.
                If AllowEdit Then
                    If DirectCast(_App, clsApplication).Optionen.LocalizationSettings.IsConfirmCoordinate Then
                        Dim mBtn = MessageBox.Show("Möchten Sie die gewählte Koordinate übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Answering No exits before CloseWaitBar and Hide, leaving the form open
                        ' for another choice.
                        If mBtn = DialogResult.No Then Exit Sub
                        _ApplyCoordinates = True
                    Else
                        _ApplyCoordinates = True
                    End If

                    ' The wait bar is closed and the form hidden before the event is raised, so
                    ' handlers run with the form already hidden.
                    CloseWaitBar()

                    Me.Hide()

                    If _ApplyCoordinates Then
                        RaiseEvent ApplyCoordinates()
                        _DialogResult = DialogResult.OK
                    Else
                        _DialogResult = DialogResult.Cancel
                    End If
                End If

            Case clsMap.eMapControlModus.Digitalisierung

                ' With no user geometries there is nothing to apply, and no prompt is shown.
                If Me.UserGeometrieCount = 0 Then Exit Sub

                If DirectCast(_App, clsApplication).Optionen.LocalizationSettings.IsConfirmCoordinate Then

                    ' The count only chooses between the plural and the singular wording of the
                    ' question; either answer path is the same.
                    If Me.UserGeometrieCount > 1 Then
                        Dim mBtn = MessageBox.Show("Möchten Sie die erstellten Geometrieobjekte übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If mBtn = DialogResult.No Then Exit Sub
                        _ApplyGeometries = True
                    Else
                        Dim mBtn = MessageBox.Show("Möchten Sie das erstellte Geometrieobjekt übernehmen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If mBtn = DialogResult.No Then Exit Sub
                        _ApplyGeometries = True
                    End If

                Else
                    _ApplyGeometries = True
                End If

                ' As in the other mode, the form is hidden before ApplyGeometries is raised and
                ' before _DialogResult is set.
                CloseWaitBar()

                Me.Hide()

                If _ApplyGeometries Then
                    RaiseEvent ApplyGeometries()
                    _DialogResult = DialogResult.OK
                Else
                    _DialogResult = DialogResult.Cancel
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Ctrl+F calls ChangeSearchPlacesVisible only while Panel1 of KryptonSplitContainer is
    ''' collapsed. When the panel is already expanded, the key does nothing.
    ''' </summary>
    Private Sub Map_KeyDown(sender As Object, e As KeyEventArgs) Handles Map.KeyDown
        Select Case e.KeyCode
            Case Keys.F
                If e.Control Then
                    If KryptonSplitContainer.Panel1Collapsed Then ChangeSearchPlacesVisible()
                End If
        End Select
    End Sub
#End Region

End Class
