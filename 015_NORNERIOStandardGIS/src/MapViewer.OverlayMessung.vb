' Partial part of the map viewer control that holds the measuring tool, the mouse-coordinate
' status text, a single point icon, the vector overlay layers, button and status refresh, deletion
' of cached tiles and export of the map image. DoMessure turns the clicked points plus the current
' cursor position into a line or polygon, gets its length and area, and hands formatted text to
' ZeigeMesswerte, which writes it into the map's display field. AddPoint and AddGeometrie bring
' input into WGS coordinates before storing it in an overlay chosen by layer key, and BeginUpdate
' and EndUpdate bracket bulk changes. RefreshMap is the central redraw: it reorders special
' layers, refreshes overlays, optionally reloads tiles and then updates buttons, the no-map panel
' and the status bar.
Imports System.ComponentModel
Imports DevExpress.Utils.Extensions
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.DevEx
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Text
Imports Attribute = NORNERIO.Standard.GIS.Core.Attribute

Partial Public Class MapViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Variablen, Konstanten"

#End Region


#Region "Dreieckmessung"

    ''' <summary>
    ''' Measures the figure formed by the stored user points and the live cursor position, so the
    ''' result follows the mouse. One point gives a two-coordinate line to the cursor. Two or more
    ''' give a closed ring: points, cursor, then the first point again. With two points p0 and p1
    ''' the array holds four coordinates p0, p1, cursor, p0, which forms a triangle.
    ''' </summary>
    Private Sub DoMessure()

        Dim vflaeche As Double = 0
        Dim vlaenge As Double = 0.0
        Dim vCoordinates As Coordinate()

        Dim vGeometry As Geometry = Nothing

        Dim vText_Laenge As String = ""
        Dim vText_Flaeche As String = ""


        ' No points means nothing to measure, so any old text is cleared.
        Select Case _MapUserPoints.Count
            Case 0
                ZeigeMesswerte("", "")
                Exit Sub
            Case 1
                ' ReDim with upper bound 1 gives exactly two coordinates: the stored point and the
                ' cursor.
                ReDim vCoordinates(1)
                vCoordinates(0) = New Coordinate(CType(_MapUserPoints(0), PunktLatLng).Lng, CType(_MapUserPoints(0), PunktLatLng).Lat)
                vCoordinates(1) = New Coordinate(CType(MapControl.NachKoordinate(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y), PunktLatLng).Lng, CType(MapControl.NachKoordinate(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y), PunktLatLng).Lat)
                vGeometry = _FactoryClass.Factory.CreateLineString(vCoordinates)
            Case Else
                ' Upper bound Count + 1 gives Count + 2 slots: one per stored point, one for the
                ' cursor and one that repeats the first point to close the ring.
                ReDim vCoordinates(_MapUserPoints.Count + 1)
                For vI = 0 To _MapUserPoints.Count - 1
                    vCoordinates(vI) = New Coordinate(CType(_MapUserPoints(vI), PunktLatLng).Lng, CType(_MapUserPoints(vI), PunktLatLng).Lat)
                Next
                vCoordinates(_MapUserPoints.Count) = New Coordinate(CType(MapControl.NachKoordinate(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y), PunktLatLng).Lng, CType(MapControl.NachKoordinate(_MapUserCurrentPoint.X, _MapUserCurrentPoint.Y), PunktLatLng).Lat)
                vCoordinates(_MapUserPoints.Count + 1) = New Coordinate(CType(_MapUserPoints(0), PunktLatLng).Lng, CType(_MapUserPoints(0), PunktLatLng).Lat)
                vGeometry = _FactoryClass.Factory.CreatePolygon(vCoordinates)
        End Select
        ' Area and length are computed against WGS coordinates; if the calculation fails the
        ' display is cleared rather than showing stale values.
        If Not Func.GetAreaAndLength(vGeometry, cEPSGWGS, vflaeche, vlaenge) Then
            ZeigeMesswerte("", "")
            Exit Sub
        End If

        ' A zero length, for example when the cursor sits exactly on the only point, shows nothing
        ' at all.
        If vlaenge = 0 Then
            ZeigeMesswerte("", "")
            Exit Sub
        End If

        ' Lengths below 10 km stay in whole metres, up to 1000 km they show as km with two
        ' decimals, beyond that as whole km. Example: 25000 m becomes 25.00 km; 2500000 m becomes
        ' 2,500 km. Separators follow the current culture.
        If vlaenge < 10000.0 Then
            vText_Laenge = vlaenge.ToString("##,##0") & " m"
        ElseIf vlaenge < 1000000.0 Then
            vlaenge = vlaenge / 1000.0
            vText_Laenge = vlaenge.ToString("##,##0.00") & " km"
        Else
            vlaenge = vlaenge / 1000.0
            vText_Laenge = vlaenge.ToString("##,##0") & " km"
        End If

        ' A line has no area, so area text only appears for a positive area. Below 100000 m² it
        ' stays in m²; up to 10 km² two decimals, up to 100 km² one decimal, then whole km².
        ' Example: 2500000 m² shows as 2.50 km².
        If vflaeche > 0 Then
            If vflaeche < 100000 Then
                vText_Flaeche = vflaeche.ToString("##,##0") & " m²"
            Else
                If vflaeche < 10000000 Then
                    vflaeche = vflaeche / 1000000.0
                    vText_Flaeche = vflaeche.ToString("##,##0.00") & " km²"
                Else
                    If vflaeche < 100000000 Then
                        vflaeche = vflaeche / 1000000.0
                        vText_Flaeche = vflaeche.ToString("##,##0.0") & " km²"
                    Else
                        vflaeche = vflaeche / 1000000.0
                        vText_Flaeche = vflaeche.ToString("##,##0") & " km²"
                    End If
                End If
            End If
        End If
        ZeigeMesswerte(vText_Laenge, vText_Flaeche)
    End Sub

    ''' <summary>
    ''' Writes the measuring result into the map's display field only while the measuring function
    ''' is active; in any other mode it clears the field instead.
    ''' </summary>
    Private Sub ZeigeMesswerte(ByVal Laenge As String, ByVal Flaeche As String)

        If MapControl Is Nothing Then Exit Sub

        If _MapFunction = eMapFunction.Messure Then

            ' Each non-empty value gets its own line; TrimEnd removes the line break AppendLine
            ' leaves after the last entry.
            Dim vSB As New StringBuilder
            If Laenge.Trim <> "" Then
                vSB.AppendLine("Länge: " & Laenge)
            End If
            If Flaeche.Trim <> "" Then
                vSB.AppendLine("Fläche: " & Flaeche)
            End If
            MapControl.Anzeigefeld = vSB.ToString.TrimEnd
            MapControl.Invalidate()
        Else
            ' The field is cleared and the map invalidated only when text is present, avoiding a
            ' repaint on every call outside measuring mode.
            If MapControl.Anzeigefeld <> "" Then
                MapControl.Anzeigefeld = ""
                MapControl.Invalidate()
            End If
        End If

        Exit Sub
    End Sub
#End Region

#Region "Mauskoordinaten"
    ''' <summary>
    ''' One-shot handler: the timer disables itself first, so each start yields a single update. It
    ''' expects the timer's Tag to hold a PunktLatLng; DirectCast throws for any other object.
    ''' </summary>
    Private Sub TimerCoords_Tick(sender As Object, e As EventArgs) Handles TimerCoords.Tick
        TimerCoords.Enabled = False

        If StatusBarVisible = False Then Exit Sub
        If _Bars Is Nothing Then Exit Sub

        Dim vP As PunktLatLng = DirectCast(TimerCoords.Tag, PunktLatLng)

        Dim x As Double = vP.Lng
        Dim y As Double = vP.Lat
        Dim vOk As Boolean = True

        ' An empty target projection blanks the coordinate text and returns without rearranging
        ' the status bar. The WGS projection needs no conversion, so x and y are shown as they
        ' are; any other target is projected from WGS.
        Select Case AnzeigePROJ4.Trim
            Case ""
                _StatusKoordinaten = ""
                Exit Sub
            Case cProj4WGS
            Case Else
                vOk = Proj.ProjectPoint(x, y, cProj4WGS, AnzeigePROJ4)
        End Select

        If vOk Then
            Dim vCoordSys As clsCoordinateSystem = Anzeigesystem
            ' Coordinate systems flagged with decimals are rounded to four places, all others, and
            ' a missing system, to whole units.
            Dim vNK As Integer = If(vCoordSys IsNot Nothing AndAlso vCoordSys.HasDecimals, 4, 0)

            Dim vMetrisch As Boolean = (vCoordSys IsNot Nothing) AndAlso vCoordSys.IsMetrisch()

            ' Metric systems are labelled RW/HW, everything else Lng/Lat.
            Dim vTextX As String = If(vMetrisch, "RW", "Lng")
            Dim vTextY As String = If(vMetrisch, "HW", "Lat")
            _StatusKoordinaten = vTextX & ": " & Math.Round(x, vNK) & ", " & vTextY & ": " & Math.Round(y, vNK)
        Else
            _StatusKoordinaten = ""
        End If
        StatusleisteAnordnen()
    End Sub

#End Region

#Region "PointIcon"
    ''' <summary>
    ''' The PunktLatLng constructor takes latitude first, so y is passed before x.
    ''' </summary>
    Public Sub AddPointIcon(ByVal x As Double, ByVal y As Double, ByVal Icon As System.Drawing.Image)
        _Icon_Point = New PunktLatLng(y, x)
        _Icon = Icon
        MapControl.Invalidate()
    End Sub

    ''' <summary>
    ''' Resets the icon position to 0/0 and drops the image, then repaints.
    ''' </summary>
    Public Sub ClearPointIcon()
        _Icon_Point.Lng = 0
        _Icon_Point.Lat = 0
        _Icon = Nothing
        MapControl.Invalidate()
    End Sub
#End Region

#Region "Overlay"

    ''' <summary>
    ''' Adds one point to a point layer. An input of exactly 0/0 is rejected. Coordinates in another
    ''' system are projected into WGS first, and the overlay receives x and y as they stand after
    ''' that call. A layer key already used for another geometry type makes the call return False.
    ''' </summary>
    Public Function AddPoint(ByVal LayerKey As String, ByVal x As Double, ByVal y As Double, ByVal EPSG As Integer, Optional Tag As Object = Nothing, Optional ByVal ToolTipText As String = "") As Boolean
        If x = 0 AndAlso y = 0 Then Return False

        ' Projection is skipped both for the WGS code itself and for any code the WGS system
        ' reports as equal.
        If EPSG <> cEPSGWGS Then
            If CoordSysWGS84.IsEqual(EPSG) = False Then
                If Proj.ProjectPoint(x, y, EPSG, cEPSGWGS) = False Then Return False
            End If
        End If

        Dim vOverlay As clsMapOverlay = CreateOverlay(LayerKey, Geometrieart.Punkt)
        If vOverlay Is Nothing Then Return False
        If vOverlay.FeatureType <> Geometrieart.Punkt Then Return False

        vOverlay.AddPoint(x, y, Tag, ToolTipText)

        Return True
    End Function

    ''' <summary>
    ''' Must be paired with EndUpdate. Drawing is suspended and every visible overlay is hidden,
    ''' with its key recorded so EndUpdate can show exactly those layers again. Calls must not be
    ''' nested: a second BeginUpdate before EndUpdate clears the recorded keys and finds nothing
    ''' visible.
    ''' </summary>
    Public Sub BeginUpdate()
        MapControl.ZeichnenAussetzen()
        _UpdateVisibleLayers.Clear()
        For Each vOverlay In Overlays
            If vOverlay.IsVisible = True Then
                _UpdateVisibleLayers.Add(vOverlay.LayerKey)
                vOverlay.IsVisible = False
            End If
        Next
        RefreshOverlays()
    End Sub

    ''' <summary>
    ''' Only overlays flagged as needing a refresh are rebuilt, using the current vector visibility
    ''' and polygon fill settings.
    ''' </summary>
    Private Sub RefreshOverlays()
        For Each vOverlay In Overlays
            If vOverlay.MustRefresh Then vOverlay.RefreshOverlay(VectorVisible, DrawPolygonFill)
        Next
    End Sub

    ''' <summary>
    ''' Re-shows the layers hidden by BeginUpdate and optionally redraws the map. Drawing is resumed
    ''' in Finally, so the map does not stay suspended if the redraw throws.
    ''' </summary>
    Public Sub EndUpdate(ByVal IsRefreshMap As Boolean)
        Try
            For Each vOverlay In Overlays
                If _UpdateVisibleLayers.Contains(vOverlay.LayerKey) Then
                    vOverlay.IsVisible = True
                End If
            Next
            If IsRefreshMap Then RefreshMap(True)
        Finally
            MapControl.ZeichnenFortsetzen(True)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the DataRow tags of one layer into a single table. Its schema starts as a clone of
    ''' the first tagged row's table; rows are taken from polygons, then markers, then lines. Tags
    ''' of any other type are skipped. Returns Nothing when the layer is unknown or no element
    ''' carries a DataRow.
    ''' </summary>
    Public Function GetLayerDataTable(ByVal LayerKey As String) As DataTable
        Dim vNewTable As DataTable = Nothing
        ' Column mappings are cached per source table, so rows from the same table reuse one
        ' mapping.
        Dim vZuordnungInfo As New Dictionary(Of DataTable, clsSpaltenzuordnung)

        If ExistsOverlay(LayerKey) = False Then Return Nothing
        Dim vOverlay = Overlay(LayerKey)

        For Each vPolygon As Vieleck In vOverlay.Overlay.Vielecke
            If vPolygon.Tag Is Nothing Then
                Continue For
            ElseIf TypeOf (vPolygon.Tag) Is DataRow Then
                If vNewTable Is Nothing Then vNewTable = DirectCast(vPolygon.Tag, DataRow).Table.Clone
                AddRowWithMissingColumns(vNewTable, vPolygon.Tag, vZuordnungInfo)
                Continue For
            End If
        Next

        For Each vMarker As Markierung In vOverlay.Overlay.Markierungen
            If vMarker.Tag Is Nothing Then
                Continue For
            ElseIf TypeOf (vMarker.Tag) Is DataRow Then
                If vNewTable Is Nothing Then vNewTable = DirectCast(vMarker.Tag, DataRow).Table.Clone
                AddRowWithMissingColumns(vNewTable, vMarker.Tag, vZuordnungInfo)
                Continue For
            End If
        Next

        For Each vLine As Linienzug In vOverlay.Overlay.Linienzuege
            If vLine.Tag Is Nothing Then
                Continue For
            ElseIf TypeOf (vLine.Tag) Is DataRow Then
                If vNewTable Is Nothing Then vNewTable = DirectCast(vLine.Tag, DataRow).Table.Clone
                AddRowWithMissingColumns(vNewTable, vLine.Tag, vZuordnungInfo)
                Continue For
            End If
        Next
        Return vNewTable
    End Function

    ''' <summary>
    ''' Copies a row into the target table, widening the target first when the row's table has
    ''' columns it lacks. The first row from a given source table adds missing columns (same name
    ''' and type, writable) and builds a mapping: matching columns as source/target pairs,
    ''' target-only columns to be set to DBNull. Columns added after a table's mapping was cached
    ''' are not in it, so that table's later rows keep NewRow's default there.
    ''' </summary>
    Private Sub AddRowWithMissingColumns(ByVal targetTable As DataTable, ByVal sourceRow As DataRow, ByVal Zuordnungen As Dictionary(Of DataTable, clsSpaltenzuordnung))

        'Wenn die spaltenzordnung noch nicht besteht, wird sie erstellt
        Dim vSpaltenzordnung As clsSpaltenzuordnung = Nothing

        If Zuordnungen.TryGetValue(sourceRow.Table, vSpaltenzordnung) = False Then
            For Each vColumn As DataColumn In sourceRow.Table.Columns
                If targetTable.Columns.Contains(vColumn.ColumnName) = False Then
                    Dim newColumn As DataColumn = New DataColumn(vColumn.ColumnName, vColumn.DataType)
                    newColumn.AllowDBNull = vColumn.AllowDBNull
                    newColumn.ReadOnly = False
                    targetTable.Columns.Add(newColumn)
                End If
            Next

            vSpaltenzordnung = New clsSpaltenzuordnung
            For Each targetColumn As DataColumn In targetTable.Columns
                ' Read-only and auto-increment target columns, which Clone can carry over from the
                ' first source table, are left to NewRow's defaults.
                If targetColumn.ReadOnly = True Then Continue For
                If targetColumn.AutoIncrement Then Continue For
                If sourceRow.Table.Columns.Contains(targetColumn.ColumnName) Then
                    vSpaltenzordnung.Paare.Add(New KeyValuePair(Of DataColumn, DataColumn)(sourceRow.Table.Columns(targetColumn.ColumnName), targetColumn))
                Else
                    vSpaltenzordnung.Leer.Add(targetColumn)
                End If
            Next
            Zuordnungen.Add(sourceRow.Table, vSpaltenzordnung)
        End If

        Dim newRow As DataRow = targetTable.NewRow()
        For Each vPaar In vSpaltenzordnung.Paare
            Dim value = sourceRow(vPaar.Key)
            newRow(vPaar.Value) = If(value Is Nothing, DBNull.Value, value)
        Next
        For Each vColumn In vSpaltenzordnung.Leer
            newRow(vColumn) = DBNull.Value
        Next
        targetTable.Rows.Add(newRow)

        Return
    End Sub

    ''' <summary>
    ''' Adds any geometry to the layer given by key, projecting it into WGS first. Polygon and
    ''' MultiPolygon go to area layers, LineString and MultiLineString to line layers, Point and
    ''' MultiPoint to point layers. Any other type leaves vGeometrieart at the enum's default value.
    ''' </summary>
    Public Function AddGeometrie(ByVal LayerKey As String, ByVal Geometry As Geometry, ByVal EPSG As Integer, Optional Tag As Object = Nothing, Optional ByVal Name As String = "") As Boolean

        If Geometry Is Nothing Then Return False

        If EPSG <> cEPSGWGS Then
            If CoordSysWGS84.IsEqual(EPSG) = False Then
                If Proj.ProjectGeometry(Geometry, EPSG, cEPSGWGS) = False Then
                    Return False
                End If
            End If
        End If

        Dim vGeometrieart As Geometrieart
        If TypeOf (Geometry) Is Polygon Then
            vGeometrieart = Geometrieart.Flaeche
        ElseIf TypeOf (Geometry) Is MultiPolygon Then
            vGeometrieart = Geometrieart.Flaeche
        ElseIf TypeOf (Geometry) Is LineString Then
            vGeometrieart = Geometrieart.Linie
        ElseIf TypeOf (Geometry) Is MultiLineString Then
            vGeometrieart = Geometrieart.Linie
        ElseIf TypeOf (Geometry) Is Point Then
            vGeometrieart = Geometrieart.Punkt
        ElseIf TypeOf (Geometry) Is MultiPoint Then
            vGeometrieart = Geometrieart.Punkt
        End If

        Dim vOverlay As clsMapOverlay = CreateOverlay(LayerKey, vGeometrieart)
        If vOverlay Is Nothing Then Return False

        vOverlay.AddGeometrie(Geometry, Tag, Name)

        Return True
    End Function

    ''' <summary>
    ''' Applies the vector visibility setting to every overlay and repaints immediately with
    ''' Refresh.
    ''' </summary>
    Private Sub RefreshVectorVisible()
        For Each vLayerKey In _Overlays.Keys
            If _Overlays.ContainsKey(vLayerKey) = True Then
                _Overlays(vLayerKey).Overlay.IstSichtbar = VectorVisible
            End If
        Next
        MapControl.Refresh()
    End Sub

    ''' <summary>
    ''' Invalidates every overlay so the next overlay refresh redraws it with the current fill
    ''' setting; RefreshMap without reloading tiles then does that.
    ''' </summary>
    Private Sub RefreshDrawPolygonFill()
        For Each vLayerKey In _Overlays.Keys
            If _Overlays.ContainsKey(vLayerKey) = True Then
                _Overlays(vLayerKey).Invalidate()
            End If
        Next
        RefreshMap(False)
    End Sub

#End Region

#Region "Anzeige aktualisieren"

    ''' <summary>
    ''' Syncs toolbar items with the control state by index: items 1 to 4 are checked according to
    ''' the current map function, and the visibility and enabled flags follow the corresponding
    ''' settings and whether geometries or a find spot exist.
    ''' </summary>
    Private Sub RefreshButtons()
        If _Bars Is Nothing Then Exit Sub

        _Bars.IsEnabled(8) = Not NoBackgroundMap
        _Bars.IsChecked(1) = (_MapFunction = eMapFunction.ZoomIn)
        _Bars.IsChecked(2) = (_MapFunction = eMapFunction.ZoomOut)
        _Bars.IsChecked(3) = (_MapFunction = eMapFunction.Pan)
        _Bars.IsChecked(4) = (_MapFunction = eMapFunction.SelectItems)
        _Bars.IsVisible(4) = IsShowButtonSelectItems
        _Bars.IsVisible(6) = IsShowButtonZoomToGeometries
        _Bars.IsVisible(5) = IsShowButtonZoomToFundpunkt
        _Bars.IsEnabled(6) = HasGeometries
        _Bars.IsEnabled(5) = HasFundpunkt
        _Bars.IsVisible(9) = IsShowButtonVectorVisible
        _Bars.IsEnabled(9) = HasGeometries
        _Bars.IsChecked(9) = VectorVisible
        _Bars.IsVisible(10) = IsShowButtonDrawPolygonFill
        _Bars.IsEnabled(10) = HasGeometries
        _Bars.IsChecked(10) = DrawPolygonFill

        ' The raster item is shown only for a positive raster type; its hint includes the raster
        ' name when one is set.
        If RasterType > 0 Then
            _Bars.IsVisible(11) = True
            _Bars.IsChecked(11) = IsShowRaster
            If RasterFeaturesName.Trim <> "" Then
                _Bars.SetHint(11, "Raster darstellen", "Raster (" & RasterFeaturesName & ") anzeigen")
            Else
                _Bars.SetHint(11, "Raster darstellen", "Raster anzeigen")
            End If
        Else
            _Bars.IsVisible(11) = False
        End If

        _Bars.IsChecked(cStatusRandRechts) = IsShowKachelgrenzen
        _Bars.SetHint(cStatusRandRechts, "Kachelgrenzen darstellen", "Kachelgrenzen anzeigen")
    End Sub

    ''' <summary>
    ''' Central redraw used after most changes. The find-spot layer and then the selection layer are
    ''' moved to the end of the layer list, leaving the selection last and the find spot just before
    ''' it. Tiles are reloaded only on request and only when the map control is visible and has a
    ''' window handle.
    ''' </summary>
    Public Sub RefreshMap(ByVal DoReloadMap As Boolean)
        InitMap(False)

        If _OverlayFindspot IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlayFindspot) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlayFindspot), MapControl.Ebenen.Count - 1)
        End If
        If _OverlaySelection IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlaySelection) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlaySelection), MapControl.Ebenen.Count - 1)
        End If

        RefreshOverlays()

        If DoReloadMap Then
            If MapControl.Visible AndAlso MapControl.IsHandleCreated Then MapControl.NeuLaden()
        End If

        MapControl.Refresh()
        RefreshButtons()
        RefreshDesign()
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' The no-map panel appears only when there is neither a find spot nor any geometry and the
    ''' option to show it is on.
    ''' </summary>
    Private Sub RefreshDesign()
        If Not HasFundpunkt AndAlso Not HasGeometries AndAlso IsShowNoMapImage Then
            Panel_NoMap.Visible = True
        Else
            Panel_NoMap.Visible = False
        End If
    End Sub

#End Region

#Region "Tiles wiederherstellen"

    ''' <summary>
    ''' Deletes the cached tiles of the current provider at the current zoom whose X and Y lie
    ''' within the top-left to bottom-right tile range of the view, so they are fetched again.
    ''' </summary>
    Private Sub DoDeleteMapViewTiles()
        Dim vZoom As Integer = 0
        Dim vTileXNeu As Long = 0
        Dim vTileYNeu As Long = 0
        Dim vTileXBis As Long = 0
        Dim vTileYBis As Long = 0
        Dim vTyp As Integer = 0

        Dim vTopLeft = TileTopLeft
        Dim vBottomRight = TileBottomRight
        Dim vCacheConnection As Object = Nothing

        vTyp = MapProvider.Nummer
        vZoom = Zoom
        vTileXNeu = vTopLeft.X
        vTileXBis = vBottomRight.X

        vTileYNeu = vTopLeft.Y
        vTileYBis = vBottomRight.Y

        ' The access object is created on first use and kept for later calls.
        If _Acc Is Nothing Then _Acc = New clsAccess

        vCacheConnection = Map_Cache_Connection
        ' The cache connection is closed in Finally whether or not the delete succeeds.
        Try
            _Acc.Execute(vCacheConnection, "DELETE FROM ""GMapNETcache"" WHERE ""Type""=" & vTyp & " AND ZOOM=" & vZoom & " AND X BETWEEN " & vTileXNeu & " AND " & vTileXBis & " AND Y BETWEEN " & vTileYNeu & " AND " & vTileYBis, 180, Nothing, False)
        Finally
            _Acc.CloseConnection(vCacheConnection, True)
        End Try
    End Sub

#End Region


#Region "Status Leiste"

    Private Sub MapControl_OnMapTypeChanged() Handles MapControl.KartenartGeaendert
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' Builds the zoom text with a scale hint whose precision shrinks as the hint grows: whole
    ''' numbers from 100, one decimal from 10, two below. Example: 12.34 shows as 12.3. Commas are
    ''' replaced so the decimal separator is always a dot. A long and a short form are kept so the
    ''' status bar arrangement can choose one.
    ''' </summary>
    Private Sub RefreshStatusLabelZoom()
        If _Bars Is Nothing Then Exit Sub

        Dim vText As String
        Dim vScalehint As Double = ScaleHint

        If vScalehint >= 100.0 Then
            vText = "Zoom: " & MapControl.Zoom & ", Scale-Hint: " & Math.Round(ScaleHint, 0).ToString.Replace(",", ".")
        ElseIf vScalehint >= 10.0 Then
            vText = "Zoom: " & MapControl.Zoom & ", Scale-Hint: " & Math.Round(ScaleHint, 1).ToString.Replace(",", ".")
        Else
            vText = "Zoom: " & MapControl.Zoom & ", Scale-Hint: " & Math.Round(ScaleHint, 2).ToString.Replace(",", ".")
        End If
        StatusHinweis(eMapMenu.stlZoom, "Zoomstufe", vText)

        RefreshStatusBar_Kartenmodus()

        _StatusZoomLang = vText
        _StatusZoomKurz = "Zoom: " & MapControl.Zoom
        StatusleisteAnordnen()
    End Sub

    ''' <summary>
    ''' The zoom level is persisted only once the control is loaded, so zoom changes made while
    ''' loading are not saved.
    ''' </summary>
    Private Sub MapControl_OnMapZoomChanged() Handles MapControl.ZoomGeaendert
        RefreshStatusLabelZoom()
        If _IsLoaded = True Then Registry.Save34uFormSetting(AppTitle, RegistryName, "LastZoomStep", MapControl.Zoom.ToString)
        DienstwahlAnstossen()
    End Sub
#End Region

    ''' <summary>
    ''' Saves the current map image to a file the user picks. The dialog opens in the folder of the
    ''' last saved file. An existing target is deleted first; if it cannot be removed the export
    ''' stops with a warning.
    ''' </summary>
    Public Sub SavePicture()

        Dim vFileDialog As New SaveFileDialog()
        With vFileDialog
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
            .FilterIndex = 1
            Dim vPath As String = Registry.Get34uFormSetting(AppTitle, RegistryName, "LastSavePictureFile", "")
            If vPath <> "" Then
                Dim vFile As New IO.FileInfo(vPath)
                vPath = vFile.DirectoryName
            End If
            .InitialDirectory = vPath
            .Title = "Kartenbild speichern"
            .FileName = "WebTileKarte.png"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"
        End With
        If vFileDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim vFN As String = vFileDialog.FileName
        If vFN = "" Then Exit Sub

        vFileDialog = Nothing

        Registry.Save34uFormSetting(AppTitle, RegistryName, "LastSavePictureFile", vFN)

        If File.Exists(vFN) Then
            File.Delete(vFN)
            If File.Exists(vFN) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Kartenbild nicht exportiert", "Das Kartenbild konnte nicht exportiert werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' The image from the Image property is disposed after saving. The format follows the
        ' extension; an unlisted extension saves nothing.
        Using vImg As System.Drawing.Image = Image
            Select Case Path.GetExtension(vFN).ToLower
                Case ".png"
                    vImg.Save(vFN, ImageFormat.Png)
                Case ".gif"
                    vImg.Save(vFN, ImageFormat.Gif)
                Case ".tif"
                    vImg.Save(vFN, ImageFormat.Tiff)
                Case ".jpg"
                    vImg.Save(vFN, ImageFormat.Jpeg)
                Case Else
            End Select
        End Using

        ' Success is judged only by the file existing afterwards; since any old file was deleted
        ' above, an unsaved image always leads to the warning.
        If File.Exists(vFN) = True Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kartenbild exportiert", "Das Kartenbild wurde exportiert.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Kartenbild nicht exportiert", "Das Kartenbild konnte nicht exportiert werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

End Class
