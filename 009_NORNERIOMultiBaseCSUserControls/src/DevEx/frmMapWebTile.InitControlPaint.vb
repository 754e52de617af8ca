' Sets up and paints a ribbon form that shows web map tiles, in one of two uses: placing a find
' spot, or digitising user geometries. On first show, InitControl picks the tile cache, access
' mode, proxy, zoom limits and map provider (the last one stored in the registry). The Shown
' handler then loads the map lists, chooses the first view and calls RefreshButtons so the ribbon
' matches MapControlModus, _MapModus and _MapFunction. After that, each Paint draws the visible
' WMS overlay images and any user drawing in progress. The drawing uses shared fields such as
' _User_Points, _User_Edit_Points and _User_Point_Current, which the mouse handlers keep up to
' date.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.WebTile.Steuerung

Namespace DevEx
Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

	''' <summary>
	''' Brings ribbon visibility, enabled state, check state and captions in line with the current
	''' mode fields, so it must be called again after any of them change. The first block depends on
	''' MapControlModus; everything after it applies in both modes and depends on _MapModus and
	''' _MapFunction. A MapControlModus value that matches neither Case leaves the mode-specific
	''' buttons as they are.
	''' </summary>
	Private Sub RefreshButtons()
        Select Case MapControlModus
            Case clsMap.eMapControlModus.Digitalisierung
                ' In digitising mode the three find-spot buttons are hidden, and the
                ' zoom-to-geometry button works when either the given geometries or the user's own
                ' geometries exist.
                _Ribbon.ButtonIsVisible(cCMenu_Fundpunkt_setzen) = False
                _Ribbon.ButtonIsVisible(cCMenu_Fundpunkt_loeschen) = False
                _Ribbon.ButtonIsVisible(cCMenu_Zoom_auf_Fundpunkt) = False
                _Ribbon.ButtonIsVisible(cCMenu_Zoom_auf_Geometrie) = True
                _Ribbon.ButtonIsEnabled(cCMenu_Zoom_auf_Geometrie) = GeometrieCount + UserGeometrieCount > 0

                _Ribbon.GroupIsVisible(cRibbon_Group_Digitalisieren) = True

                ' The draw menu, the trash button and the edit button show only if at least one of
                ' the four drawing permissions is granted. With all four False, the user sees no
                ' way to draw.
                _Ribbon.ButtonIsVisible(cCMenu_MenuDigitalisieren) = AllowUserDrawLines Or AllowUserDrawPoints Or AllowUserDrawPolygons Or AllowUserDrawRects
                _Ribbon.ButtonIsVisible(cCMenu_Shape_Trash) = AllowUserDrawLines Or AllowUserDrawPoints Or AllowUserDrawPolygons Or AllowUserDrawRects
                _Ribbon.ButtonIsVisible(cCMenu_Shape_Edit_Features) = AllowUserDrawLines Or AllowUserDrawPoints Or AllowUserDrawPolygons Or AllowUserDrawRects
                _Ribbon.ButtonIsChecked(cCMenu_Shape_Edit_Features) = _MapFunction = clsMap.eMapFunction.EditFeatures

                ' The draw menu's large icon shows the last drawing mode chosen. Any other value,
                ' such as 0 before Shown has picked a default, leaves the image unchanged.
                Select Case _User_Edit_LastMode
                    Case clsMap.eMapFunction.DrawLine
                        _Ribbon.ButtonLargeImage(cCMenu_MenuDigitalisieren, eIcons32.gvr_linestring_32x32_10249)
                    Case clsMap.eMapFunction.DrawPoint
                        _Ribbon.ButtonLargeImage(cCMenu_MenuDigitalisieren, eIcons32.gvr_point_32x32_10251)
                    Case clsMap.eMapFunction.DrawPolygon
                        _Ribbon.ButtonLargeImage(cCMenu_MenuDigitalisieren, eIcons32.KartePolygon)
                    Case clsMap.eMapFunction.DrawRect
                        _Ribbon.ButtonLargeImage(cCMenu_MenuDigitalisieren, eIcons32.KarteRechteck)
                End Select

                _Ribbon.ButtonIsVisible(cCMenu_Fundpunkt_anzeigen) = False
                _Ribbon.ButtonIsVisible(cCMenu_Geometrien_anzeigen) = GeometrieCount > 0
                _Ribbon.ButtonIsChecked(cCMenu_Geometrien_anzeigen) = IsShowGeometrien
                _Ribbon.ButtonIsVisible(cCMenu_Geometrien_Fill_Polygon) = True
                _Ribbon.ButtonIsChecked(cCMenu_Geometrien_Fill_Polygon) = IsFillPolygons

                _Ribbon.ButtonIsVisible(cCMenu_UserGeometrien_anzeigen) = True
                _Ribbon.ButtonIsEnabled(cCMenu_UserGeometrien_anzeigen) = True
                _Ribbon.ButtonIsChecked(cCMenu_UserGeometrien_anzeigen) = IsShowUserGeometrien

                ' The same save button is reused in both modes, and only its caption, tooltip and
                ' enabled state change. It is enabled here only once the user has captured at
                ' least one geometry.
                Dim oCommand As BarButtonItem = _Ribbon.GetButton(cCMenu_Fundpunkt_speichern)
                If oCommand IsNot Nothing Then
                    oCommand.Caption = "Geometrieobjekte" & vbNewLine & "übernehmen"
                    _Ribbon.ButtonToolTipTitle(cCMenu_Fundpunkt_speichern) = "Geometrieobjekte übernehmen"
                    _Ribbon.ButtonToolTipBody(cCMenu_Fundpunkt_speichern) = "Speichert die erfassten Geometrieobjekte."

                    oCommand.Enabled = UserGeometrieCount > 0
                End If
            Case clsMap.eMapControlModus.Fundpunktanzeige
                Dim oCommand As BarButtonItem = _Ribbon.GetButton(cCMenu_Fundpunkt_setzen)
                If oCommand IsNot Nothing Then
                    _Ribbon.ButtonIsVisible(cCMenu_Fundpunkt_setzen) = True
                    ' Setting a find spot is possible only while none exists and editing is
                    ' allowed. Down keeps the button pressed while SetPoint is the active tool.
                    oCommand.Enabled = _Fundpunkt Is Nothing And AllowEdit
                    oCommand.Down = _MapFunction = clsMap.eMapFunction.SetPoint
                End If
                _Ribbon.ButtonIsVisible(cCMenu_Fundpunkt_loeschen) = True
                _Ribbon.ButtonIsEnabled(cCMenu_Fundpunkt_loeschen) = _Fundpunkt IsNot Nothing And AllowEdit
                _Ribbon.ButtonIsVisible(cCMenu_Zoom_auf_Fundpunkt) = True
                _Ribbon.ButtonIsEnabled(cCMenu_Zoom_auf_Fundpunkt) = _Fundpunkt IsNot Nothing
                _Ribbon.ButtonIsVisible(cCMenu_Zoom_auf_Geometrie) = GeometrieCount > 0
                _Ribbon.ButtonIsEnabled(cCMenu_Zoom_auf_Geometrie) = True

                _Ribbon.GroupIsVisible(cRibbon_Group_Digitalisieren) = False

                _Ribbon.ButtonIsVisible(cCMenu_Fundpunkt_anzeigen) = True
                _Ribbon.ButtonIsChecked(cCMenu_Fundpunkt_anzeigen) = IsShowFundpunkt
                _Ribbon.ButtonIsVisible(cCMenu_Geometrien_anzeigen) = GeometrieCount > 0
                _Ribbon.ButtonIsChecked(cCMenu_Geometrien_anzeigen) = IsShowGeometrien
                _Ribbon.ButtonIsVisible(cCMenu_Geometrien_Fill_Polygon) = True
                _Ribbon.ButtonIsChecked(cCMenu_Geometrien_Fill_Polygon) = IsFillPolygons
                _Ribbon.ButtonIsVisible(cCMenu_UserGeometrien_anzeigen) = False

                oCommand = _Ribbon.GetButton(cCMenu_Fundpunkt_speichern)
                If oCommand IsNot Nothing Then
                    oCommand.Caption = "Fundpunkt" & vbNewLine & "übernehmen"
                    _Ribbon.ButtonToolTipTitle(cCMenu_Fundpunkt_speichern) = "Fundpunkt übernehmen"
                    _Ribbon.ButtonToolTipBody(cCMenu_Fundpunkt_speichern) = "Speichert die Koordinaten" & vbNewLine & "des erfassten Fundpunktes."

                    ' Saving a find spot needs both an existing point and permission to edit,
                    ' which mirrors the delete button above.
                    oCommand.Enabled = _Fundpunkt IsNot Nothing And AllowEdit
                End If
        End Select

        ' The toggle caption names the view the button switches to: in Map mode it offers the
        ' overview, and in OverviewMap mode it offers the map.
        Dim oItem As BarButtonItem = _Ribbon.GetButton(cCMenu_Toogle_Uebersicht_Karte)
		If oItem IsNot Nothing Then
			Select Case _MapModus
                Case clsMap.eMapModus.Map
                    oItem.Caption = "Übersicht" & vbNewLine & "anzeigen..."
                    _Ribbon.ButtonToolTipBody(cCMenu_Toogle_Uebersicht_Karte) = "Zeigt die Kartenübersicht an."
                Case clsMap.eMapModus.OverviewMap
                    oItem.Caption = "Karte" & vbNewLine & "anzeigen..."
                    _Ribbon.ButtonToolTipBody(cCMenu_Toogle_Uebersicht_Karte) = "Zeigt die Karte an."
            End Select
        End If

		' Only one of these tool buttons appears checked at a time, because each is compared
		' against the single _MapFunction value.
		_Ribbon.ButtonIsChecked(cCMenu_Zoom_Plus) = (_MapFunction = clsMap.eMapFunction.ZoomIn)
		_Ribbon.ButtonIsChecked(cCMenu_Zoom_Minus) = (_MapFunction = clsMap.eMapFunction.ZoomOut)
		_Ribbon.ButtonIsChecked(cCMenu_Karte_verschieben) = (_MapFunction = clsMap.eMapFunction.Pan)
		_Ribbon.ButtonIsChecked(cCMenu_Ortssuche) = OrtssucheSichtbar

		' Saving, reloading and the tile grid apply only to the tiled map, so they are disabled in
		' overview mode.
		_Ribbon.ButtonIsEnabled(cCMenu_Karte_speichern) = _MapModus = clsMap.eMapModus.Map
		_Ribbon.ButtonIsEnabled(cCMenu_Karte_neu_laden) = _MapModus = clsMap.eMapModus.Map
		_Ribbon.ButtonIsEnabled(cCMenu_Kartenkacheln_anzeigen) = _MapModus = clsMap.eMapModus.Map

		' The map type and overlay menus need a dropdown that exists, holds at least one item and
		' is used in Map mode. AndAlso stops the Count check from running when the dropdown is
		' Nothing.
		_Ribbon.ButtonIsEnabled(cCMenu_MenuKartentypen) = _
			_DropKartentypen IsNot Nothing AndAlso _
			_DropKartentypen.ItemLinks.Count > 0 AndAlso _
			_MapModus = clsMap.eMapModus.Map
		_Ribbon.ButtonIsEnabled(cCMenu_MenuOverlays) = _
			_DropOverlays IsNot Nothing AndAlso _
			_DropOverlays.ItemLinks.Count > 0 AndAlso _
			_MapModus = clsMap.eMapModus.Map
        ' The federal-states menu is the reverse case: it works only in overview mode, and only
        ' when that layer is switched on.
        _Ribbon.ButtonIsEnabled(cCMenu_MenuBundeslaender) = IsShowBundeslaender AndAlso _MapModus = clsMap.eMapModus.OverviewMap

        _Ribbon.ButtonIsChecked(cCMenu_Kartenkacheln_anzeigen) = IsShowTileGridLines
    End Sub

    ''' <summary>
    ''' Sets the window title only when the form becomes visible. Digitising mode gets its own
    ''' title, and the other mode's title depends on whether editing is allowed. The base call still
    ''' runs on every change so the Visible event keeps firing.
    ''' </summary>
    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Me.Visible Then
            Select Case MapControlModus
                Case clsMap.eMapControlModus.Digitalisierung
                    Me.Text = "Geometrie bearbeiten"
                Case Else
                    Me.Text = If(AllowEdit, "Fundort verorten", "Fundort anzeigen")
            End Select
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

    ''' <summary>
    ''' Runs one-time setup of the tile control. Shown calls it only while _IsInit is False, so the
    ''' event handlers added at its end are attached once.
    ''' </summary>
    Private Sub InitControl()
		_IsShowGridLines = False
		_IsShowFundpunkt = True
		_IsShowGeometries = True
		_IsShowUserGeometries = True

		' Speicher is reset first so it stays Nothing when caching is off. When caching is on, the
		' server cache is preferred and the file cache is used only if ServerCache is Nothing.
		MapControl.Verwalter.Speicher = Nothing
        If Application.Map.Map_IsCacheUsed Then MapControl.Verwalter.Speicher = ServerCache
		If Application.Map.Map_IsCacheUsed AndAlso MapControl.Verwalter.Speicher Is Nothing Then MapControl.Verwalter.Speicher = FileCache

        ' This must come after Speicher is chosen, because the access mode depends on whether a
        ' cache exists.
        KachelzugriffFestlegen()

        MapControl.Verwalter.ArbeitsspeicherNutzen = True
		If _App.Optionen.ProxySettings.Proxy.Proxy IsNot Nothing Then WebTile.Kacheln.KachelAbruf.Vermittlung = _App.Optionen.ProxySettings.Proxy.Proxy

		' These limits are defaults; UebernimmZoomgrenzen below receives the chosen service and
		' may replace them.
		MapControl.MinZoom = 1
		MapControl.MaxZoom = 17
		Dim oKartendienstliste As clsWebTileDienste
		Dim sKartendienst As String = WebTile.Provider.Kartendienste.OpenStreetMapDe.Kennung.ToString
		Dim sLastMapType As String
		Dim oMapProvider As WebTile.Provider.WebTileProvider
		Try
            ' The registry value falls back to the OpenStreetMap identifier when nothing has been
            ' stored yet.
            sLastMapType = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", sKartendienst)
            'Ausgeschlossene Kartenquellen werden durch die Standardquelle ersetzt
            If _App.ExcludeMaps.Contains(Components.clsGlobalFunctions.FormatGUID_Std(sLastMapType)) Then
                _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", sKartendienst)
                sLastMapType = sKartendienst
            End If
            oKartendienstliste = _App.NetObjects.GetWMTSProvider()
            ' If the stored identifier is not among the listed providers, Finde's Nothing leads to
            ' the default provider.
            oMapProvider = oKartendienstliste.Finde(sLastMapType)
            If oMapProvider Is Nothing Then oMapProvider = WebTile.Provider.Kartendienste.OpenStreetMapDe
            DienstwahlVorbereiten(oMapProvider)
            MapControl.Dienst = oMapProvider

        Catch ex As Exception
            MapControl.Dienst = WebTile.Provider.Kartendienste.OpenStreetMapDe
        End Try
        UebernimmZoomgrenzen(MapControl.Dienst)
        Me.Cursor = Cursors.Hand
		MapControl.ZiehTaste = MouseButtons.Left
		InsertBundeslaender()
		SetNewMapFunction(clsMap.eMapFunction.Pan)
		MapControl.KachelgitterZeigen = IsShowTileGridLines
        ' Restores the saved size and position. The 1100 by 800 default is scaled to the display's
        ' DPI, so it keeps the same apparent size on high-DPI screens.
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, LogicalToDeviceUnits(1100), LogicalToDeviceUnits(800), -1, -1, FormStartPosition.Manual, FormWindowState.Normal)
        OrtssucheBreiteHerstellen()
		' Dragging the map and changing the zoom both go to the same handler.
		AddHandler MapControl.KarteGezogen, AddressOf Map_Drag
		AddHandler MapControl.ZoomGeaendert, AddressOf Map_Drag
		_IsInit = True
    End Sub

	''' <summary>
	''' Builds the first view. isZoomed starts False, so the checks below run as a priority chain:
	''' the geometry extent first, then the find spot, then a raster sheet, and the overview map
	''' only if none of those applies.
	''' </summary>
	Private Sub frmMapWebTile_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
		Dim isZoomed As Boolean = False
		If _App Is Nothing Then Exit Sub
        Me.SuspendLayout()
		MapControl.SuspendLayout()
		If Not _IsInit Then InitControl()
		InsertMaps()
		InsertOverlayMaps()
		' Each time the form is shown, the result starts as Cancel.
		_DialogResult = DialogResult.Cancel
		If Not isZoomed Then
			If Geom_ZoomExtent IsNot Nothing Then
				SetNewMapModus(clsMap.eMapModus.Map)
				ZoomToRect(Geom_ZoomExtent)
				isZoomed = True
			End If
		End If
		If Not isZoomed Then
			If _Fundpunkt IsNot Nothing Then
				SetNewMapModus(clsMap.eMapModus.Map)
				ZoomToFindSpot()
				isZoomed = True
			End If
		End If
		If Not isZoomed Then
			' A raster number above zero selects a sheet. If the lookup returns Nothing, the chain
			' goes on to the overview.
			If ZoomToRaster > 0 Then
				Dim oTK25 As clsRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(ZoomToRaster)
				If oTK25 IsNot Nothing Then
					SetNewMapModus(clsMap.eMapModus.Map)
                    ' oGeom25 refers to the same polygon object as oTK25.Polygon. The envelope
                    ' read below therefore sees whatever ProjectGeometry did to that object when
                    ' the sheet's projection differs from WGS84.
                    Dim oGeom25 As NetTopologySuite.Geometries.Geometry = oTK25.Polygon
                    _App.NetObjects.CoordSys.FromPROJ4String(oTK25.PROJ4)
					If Not _App.NetObjects.CoordSys.IsEqual(cProj4WGS) Then
                        _App.NetObjects.Projection.ProjectGeometry(oGeom25, oTK25.PROJ4, cProj4WGS)
                    End If
                    ZoomToRect(New Ausdehnung(oTK25.Polygon.EnvelopeInternal.MinX, oTK25.Polygon.EnvelopeInternal.MinY,
                                            oTK25.Polygon.EnvelopeInternal.MaxX, oTK25.Polygon.EnvelopeInternal.MaxY))
                    isZoomed = True
				End If
			End If
		End If
		If Not isZoomed Then
			SetNewMapModus(clsMap.eMapModus.OverviewMap)
		End If
		' Picks a default drawing mode only if none is set yet. Because each line checks for 0,
		' the first permitted mode in the order polygon, line, rectangle, point wins. For example,
		' if only lines and points are allowed, DrawLine is chosen.
		If _User_Edit_LastMode = 0 And AllowUserDrawPolygons Then _User_Edit_LastMode = clsMap.eMapFunction.DrawPolygon
		If _User_Edit_LastMode = 0 And AllowUserDrawLines Then _User_Edit_LastMode = clsMap.eMapFunction.DrawLine
		If _User_Edit_LastMode = 0 And AllowUserDrawRects Then _User_Edit_LastMode = clsMap.eMapFunction.DrawRect
		If _User_Edit_LastMode = 0 And AllowUserDrawPoints Then _User_Edit_LastMode = clsMap.eMapFunction.DrawPoint
		RefreshButtons()

		RefreshStatus()
		RefreshOverlaysVisible()
		' Layout resumes in reverse order of suspension. Service selection is started only after
		' _IsLoaded is set and the form has its final layout.
		MapControl.ResumeLayout()
		Me.ResumeLayout()
        _IsLoaded = True
        DienstwahlAnstossen()
    End Sub

    ''' <summary>
    ''' Does nothing when no geometry extent is set; otherwise it zooms to that extent.
    ''' </summary>
    Private Sub ZoomToGeometries()
        Dim extent As Ausdehnung = Geom_ZoomExtent
        If extent Is Nothing Then Exit Sub
        ZoomToRect(extent)
    End Sub

    ''' <summary>
    ''' Draws overlays and drawing feedback on top of the painted tiles. While the mouse button is
    ''' held down, the WMS overlays are skipped completely, so they do not get in the way of
    ''' dragging.
    ''' </summary>
    Private Sub MapControl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MapControl.Paint
        Dim zoomChanged As Boolean = False
        If Not _IsMouseDown Then
            ' Any change of zoom level, latitude or longitude since the last paint counts as a
            ' view change. The saved values are updated so that the next paint compares against
            ' this view.
            If MapControl.Zoom <> _Last_ZoomStep Then zoomChanged = True
            If MapControl.Position.Lat <> _Last_Position.Lat Then zoomChanged = True
            If MapControl.Position.Lng <> _Last_Position.Lng Then zoomChanged = True
            If zoomChanged Then
                _Last_ZoomStep = MapControl.Zoom
                _Last_Position = MapControl.Position
            End If
            ' On a view change, Force clears each overlay's cached image so it is requested again
            ' for the new extent.
            DrawOverlayImagesOnMap(e.Graphics, zoomChanged)
        End If

        Select Case _MapFunction
            ' While a vertex is being edited, rubber-band lines join its previous and next
            ' neighbours to the cursor, so the user sees the edges that will result.
            Case clsMap.eMapFunction.EditFeatures
                If _User_Drawing And IsShowUserGeometrien Then
                    If _User_Edit_Point_Index > -1 Then
                        If _User_Edit_Points(_User_Edit_Point_Index).Point_Prev Is Nothing = False Then
                            Using mousePen As System.Drawing.Pen = New System.Drawing.Pen(_User_Pen_Color)
                                mousePen.DashStyle = _User_Pen_DashStyle
                                mousePen.Width = _User_Pen_Width
                                e.Graphics.DrawLine(mousePen, _User_Edit_Points(_User_Edit_Point_Index).Point_Prev.Value, _User_Point_Current)
                            End Using
                        End If
                        If _User_Edit_Points(_User_Edit_Point_Index).Point_Next Is Nothing = False Then
                            Using mousePen As System.Drawing.Pen = New System.Drawing.Pen(_User_Pen_Color)
                                mousePen.DashStyle = _User_Pen_DashStyle
                                mousePen.Width = _User_Pen_Width
                                e.Graphics.DrawLine(mousePen, _User_Edit_Points(_User_Edit_Point_Index).Point_Next.Value, _User_Point_Current)
                            End Using
                        End If
                    End If


                    ' Each vertex handle is a 7 by 7 box centred on the point (offset −3, size 7).
                    ' It is filled red when the cursor is less than 4 pixels away on both axes.
                    ' Example: a vertex at (100,100) turns red with the cursor at (103,97) but
                    ' stays white at (104,100).
                    For Each ePoint As clsMap.udtEditPoint In _User_Edit_Points
                        If Math.Abs(ePoint.Point.X - _User_Point_Current.X) < 4 And Math.Abs(ePoint.Point.Y - _User_Point_Current.Y) < 4 Then
                            Using RedBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Drawing.Color.Red)
                                e.Graphics.FillRectangle(RedBrush, ePoint.Point.X - 3, ePoint.Point.Y - 3, 7, 7)
                            End Using
                        Else
                            Using WhiteBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Color.White)
                                e.Graphics.FillRectangle(WhiteBrush, ePoint.Point.X - 3, ePoint.Point.Y - 3, 7, 7)
                            End Using
                        End If
                        Using mousePen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
                            mousePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                            mousePen.Width = 1
                            e.Graphics.DrawRectangle(mousePen, ePoint.Point.X - 3, ePoint.Point.Y - 3, 7, 7)
                        End Using
                    Next
                    ' A red handle also follows the cursor itself while a vertex is being dragged.
                    If _User_Edit_Point_Index > -1 Then
                        Using RedBrush As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(Drawing.Color.Red)
                            e.Graphics.FillRectangle(RedBrush, _User_Point_Current.X - 3, _User_Point_Current.Y - 3, 7, 7)
                        End Using
                        Using mousePen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Black)
                            mousePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                            mousePen.Width = 1
                            e.Graphics.DrawRectangle(mousePen, _User_Point_Current.X - 3, _User_Point_Current.Y - 3, 7, 7)
                        End Using
                    End If


                End If
            Case clsMap.eMapFunction.DrawRect
                ' _User_Rect is already in screen coordinates and is drawn as it is.
                If _User_Drawing Then
                    Using mousePen As System.Drawing.Pen = New System.Drawing.Pen(_User_Pen_Color)
                        mousePen.DashStyle = _User_Pen_DashStyle
                        mousePen.Width = _User_Pen_Width
                        e.Graphics.DrawRectangle(mousePen, _User_Rect)
                    End Using
                End If

            Case clsMap.eMapFunction.DrawLine
                ' Points are stored as map coordinates and converted to screen coordinates on
                ' every paint, so the finished segments follow panning and zooming. With three
                ' points, the loop draws 0–1 and 1–2; a live segment then runs from the last point
                ' to the cursor.
                If _User_Drawing And _User_Points.Count > 0 Then
                    If _User_Points.Count > 1 Then
                        For PointIdx As Int32 = 1 To _User_Points.Count - 1
                            Using MousePen As New System.Drawing.Pen(_User_Pen_Color)
                                MousePen.DashStyle = _User_Pen_DashStyle
                                MousePen.Width = _User_Pen_Width
                                Dim scrPointPrev As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(PointIdx - 1))
                                Dim scrPointCurr As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(PointIdx))
                                e.Graphics.DrawLine(MousePen, New System.Drawing.Point(scrPointPrev.X, scrPointPrev.Y), New System.Drawing.Point(scrPointCurr.X, scrPointCurr.Y))
                            End Using
                        Next
                    End If
                    Using MousePen As New System.Drawing.Pen(_User_Pen_Color)
                        MousePen.DashStyle = _User_Pen_DashStyle
                        MousePen.Width = _User_Pen_Width
                        Dim scrPointPrev As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(_User_Points.Count - 1))
                        e.Graphics.DrawLine(MousePen, New System.Drawing.Point(scrPointPrev.X, scrPointPrev.Y), _User_Point_Current)
                    End Using
                End If
            Case clsMap.eMapFunction.DrawPolygon
                ' Works like the line case, plus a second live segment from the first point to the
                ' cursor, so the outline always looks closed.
                If _User_Drawing And _User_Points.Count > 0 Then
                    If _User_Points.Count > 1 Then
                        For PointIdx As Int32 = 1 To _User_Points.Count - 1
                            Using MousePen As New System.Drawing.Pen(_User_Pen_Color)
                                MousePen.DashStyle = _User_Pen_DashStyle
                                MousePen.Width = _User_Pen_Width
                                Dim scrPointPrev As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(PointIdx - 1))
                                Dim scrPointCurr As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(PointIdx))
                                e.Graphics.DrawLine(MousePen, New System.Drawing.Point(scrPointPrev.X, scrPointPrev.Y), New System.Drawing.Point(scrPointCurr.X, scrPointCurr.Y))
                            End Using
                        Next
                    End If
                    Using MousePen As New System.Drawing.Pen(_User_Pen_Color)
                        MousePen.DashStyle = _User_Pen_DashStyle
                        MousePen.Width = _User_Pen_Width
                        Dim scrPointPrev As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(_User_Points.Count - 1))
                        e.Graphics.DrawLine(MousePen, New System.Drawing.Point(scrPointPrev.X, scrPointPrev.Y), _User_Point_Current)
                    End Using
                    Using MousePen As New System.Drawing.Pen(_User_Pen_Color)
                        MousePen.DashStyle = _User_Pen_DashStyle
                        MousePen.Width = _User_Pen_Width
                        Dim scrPointPrev As System.Drawing.Point = MapControl.NachBildschirm(_User_Points(0))
                        e.Graphics.DrawLine(MousePen, New System.Drawing.Point(scrPointPrev.X, scrPointPrev.Y), _User_Point_Current)
                    End Using
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the control reports that the full view cannot be used. For a WMS group service,
    ''' the current member is discarded and service selection starts again. Other service types are
    ''' ignored.
    ''' </summary>
    Private Sub MapControl_VollbildUnbrauchbar() Handles MapControl.VollbildUnbrauchbar
        Dim gruppe As clsWMSGruppenDienst = TryCast(MapControl.Dienst, clsWMSGruppenDienst)
        If gruppe Is Nothing Then Exit Sub
        gruppe.VerwirfAktuellen(False)
        DienstwahlAnstossen()
    End Sub

    ''' <summary>
    ''' Works out where the service's valid area lies on screen, clipped to the control, and then
    ''' draws every enabled WMS overlay image for that part. If no service is set, the whole control
    ''' area is used.
    ''' </summary>
    Private Sub DrawOverlayImagesOnMap(ByRef oGraphic As Drawing.Graphics, Force As Boolean)


        Dim WMSKeys As List(Of String)
        Dim iWMS As clsWMSService
        Dim sSrsCode As String

        Dim ext As Ausdehnung

        Dim img As Image

        Dim sSrs As String = ""
        Dim iSrsCode As Integer
        Dim srcPoint As System.Drawing.Point
        Dim dstGeoPoint As NORNERIO.Standard.WebTile.Geometrie.PunktLatLng


        Dim minutesScreen As Integer = 0
        Dim secondsScreen As Integer = 0
        Dim width_Big As Integer = MapControl.Height
        Dim height_Big As Integer = MapControl.Width

        Dim rgDienst As WebTile.Geometrie.RechteckLatLng
        If MapControl.Dienst IsNot Nothing Then
            rgDienst = MapControl.Dienst.Gueltig
            ' The service's lower-left corner gives the left X (at least 0) and the bottom Y (at
            ' most Height). The upper-right corner gives the right X (at most Width) and the top Y
            ' (at least 0). Example: on an 800 by 600 control, corners at (−50,700) and (900,−20)
            ' give 0,600,800,0, which is the full 800 by 600 area.
            dstGeoPoint = New WebTile.Geometrie.PunktLatLng(rgDienst.Unten, rgDienst.Links)
            srcPoint = MapControl.NachBildschirm(dstGeoPoint)
            minutesScreen = srcPoint.X
            width_Big = srcPoint.Y
            If minutesScreen < 0 Then minutesScreen = 0
            If width_Big > MapControl.Height Then width_Big = MapControl.Height

            dstGeoPoint = New WebTile.Geometrie.PunktLatLng(rgDienst.Oben, rgDienst.Rechts)
            srcPoint = MapControl.NachBildschirm(dstGeoPoint)
            height_Big = srcPoint.X
            secondsScreen = srcPoint.Y
            If secondsScreen < 0 Then secondsScreen = 0
            If height_Big > MapControl.Width Then height_Big = MapControl.Width
        End If
        ' Stops when the clipped area is turned inside out, meaning the valid area lies outside
        ' the view. A size of zero still goes on.
        If width_Big - secondsScreen < 0 Then Exit Sub
        If height_Big - minutesScreen < 0 Then Exit Sub

        ' The clipped corners are converted back to geographic coordinates. The first pair holds
        ' the west longitude and south latitude, the second the east longitude and north latitude.
        dstGeoPoint = MapControl.NachKoordinate(minutesScreen, width_Big)
        Dim minutesUpper As Double = dstGeoPoint.Lng
        Dim secondsUpper As Double = dstGeoPoint.Lat
        dstGeoPoint = MapControl.NachKoordinate(height_Big, secondsScreen)
        Dim minutesLower As Double = dstGeoPoint.Lng
        Dim secondsLower As Double = dstGeoPoint.Lat

        iSrsCode = MapEPSG
        sSrsCode = "EPSG:" & iSrsCode

        sSrs = MapPROJ4
        Dim oLeft As Double = minutesUpper
        Dim oTop As Double = secondsUpper
        Dim oRight As Double = minutesLower
        Dim oBottom As Double = secondsLower
        ' WGS84 coordinates are used unchanged. For any other map projection both corners are
        ' projected. If either projection fails, all four values fall back to WGS84, and the EPSG
        ' code falls back to 4326, so the SRS code and the coordinates always agree.
        If sSrs.Trim = "" OrElse sSrs = cProj4WGS Then
            sSrs = cProj4WGS
        Else
            If Not _App.NetObjects.Projection.ProjectPoint(oLeft, oTop, cProj4WGS, sSrs) OrElse
                    Not _App.NetObjects.Projection.ProjectPoint(oRight, oBottom, cProj4WGS, sSrs) Then
                oLeft = minutesUpper
                oTop = secondsUpper
                oRight = minutesLower
                oBottom = secondsLower
                sSrs = cProj4WGS
                sSrsCode = "EPSG:" & CType(4326, String)
            End If
        End If

        ' Services are drawn in their sort order, so later images are painted over earlier ones.
        WMSKeys = WMSServices.GetWMSServiceKeysSortedByIDSort
        For Each sSvcKey In WMSKeys
            ' Skips every key for which the form's default indexer returns False.
            If Not Me(sSvcKey) Then Continue For
            iWMS = WMSServices.GetWMSServiceByKey(sSvcKey)
            ext = New NORNERIO.Standard.GIS.Ausdehnung(minutesUpper, secondsUpper, minutesLower, secondsLower)
            ' The overlap test always uses the WGS84 extent, even when the request below goes out
            ' in a projected system.
            If Not iWMS.ServiceExtentWGS84.Schneidet(ext) Then Continue For
            If Force Then iWMS.ClearImage()
            ' A new image is requested only when the cached one is invalid. Its pixel size is the
            ' clipped screen width by height, and its area uses the projected corners.
            If Not iWMS.ImageValid Then
                With iWMS
                    .SRS = sSrsCode
                    .SetSize(height_Big - minutesScreen, width_Big - secondsScreen)
                    .SetArea(New NORNERIO.Standard.GIS.Ausdehnung(oLeft, oTop, oRight, oBottom), sSrs, False)
                End With
            End If

            ' Skips the image when its scale lies outside the service's minimum and maximum scale
            ' hints. A hint of 0 means that bound is not limited.
            If iWMS.ScaleHint_Image > iWMS.ScaleHint_Max AndAlso iWMS.ScaleHint_Max > 0D Then
                Continue For
            End If
            If iWMS.ScaleHint_Image < iWMS.ScaleHint_Min AndAlso iWMS.ScaleHint_Min > 0D Then
                Continue For
            End If

            img = iWMS.Image
            If img Is Nothing Then Continue For
            If Not iWMS.ImageValid Then Continue For
            ' The image is placed at the top-left of the clipped area, which matches the size it
            ' was requested at.
            oGraphic.DrawImage(img, minutesScreen, secondsScreen)

        Next
    End Sub

    ''' <summary>
    ''' Without any tile store only server access is possible, so the access mode is chosen based on
    ''' whether Speicher is Nothing.
    ''' </summary>
    Private Sub KachelzugriffFestlegen()
        If MapControl.Verwalter.Speicher Is Nothing Then
            MapControl.Verwalter.Zugriff = WebTile.Kacheln.Zugriffsart.NurServerNutzen
        Else
            MapControl.Verwalter.Zugriff = WebTile.Kacheln.Zugriffsart.AllesErlauben
        End If
    End Sub

    ''' <summary>
    ''' Shows the tile connection mode in the status bar, notes when a proxy is configured, and then
    ''' refreshes the tile-store display.
    ''' </summary>
    Private Sub RefreshStatus()
        Dim vermittlung As String = ""
        ' A cache-only access mode is switched back to allowing all sources before the status icon
        ' and text are chosen.
        If MapControl.Verwalter.Zugriff = WebTile.Kacheln.Zugriffsart.NurCacheUndArbeispeicherNutzen Then
            MapControl.Verwalter.Zugriff = WebTile.Kacheln.Zugriffsart.AllesErlauben
        End If
        If _App.Optionen.ProxySettings.Proxy.Proxy IsNot Nothing Then vermittlung = " (Proxy-Einstellungen gesetzt)"
        If MapControl.Verwalter.Zugriff = WebTile.Kacheln.Zugriffsart.NurCacheUndArbeispeicherNutzen Then
            StatusBild(eBars.Connection, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.NoWeb))
            StatusHinweis(eBars.Connection, "Kartenquelle", "Lade keine Kartenkacheln aus dem Internet" & vermittlung)
        Else
            StatusBild(eBars.Connection, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Web))
            StatusHinweis(eBars.Connection, "Kartenquelle", "Lade Kartenkacheln aus dem Internet" & vermittlung)
        End If
        RefreshStatusBar_Kachelspeicher()
    End Sub

End Class
End Namespace
