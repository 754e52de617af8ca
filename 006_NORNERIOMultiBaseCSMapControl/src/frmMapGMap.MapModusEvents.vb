' Switches the map form between an overview raster map and the GMap tile map, and sets the active
' map tool (pan, zoom, setting a find point, or drawing lines, points, polygons and rectangles).
' The chosen mode and tool live in _MapModus and _MapFunction; SetButtonsEnabled reads both and
' the overlay contents to show, enable and check the toolbar buttons, so it is called after
' anything that changes them. Mouse handlers on the GMap control branch on _MapFunction. Line and
' polygon vertices are collected as screen points in _User_Points and turned into geographic
' shapes on a double click. Overview map events switch to Map mode and zoom to the chosen extent.
Imports NORNERIO.Standard.GIS
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmMapGMap
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Only one of the two map views is visible at a time; the toolbar button text always offers
	''' the other mode.
	''' </summary>
	Private Sub SetNewMapModus(MapModus As clsMap.eMapModus)
		Try
			Me._MapModus = MapModus
			Select Case Me._MapModus
				Case clsMap.eMapModus.Map
					Me.OverViewMap.Visible = False
					Me.GMapControl.Visible = True
					Me.cmdMapModus.Text = "Übersicht anzeigen"
					Me.cboRegion.Visible = False
					Me.cboBundeslaender.Visible = False
					' The map type menu is shown only when provider entries have been added to it.
					Me.cboMapType.Visible = (Me.cboMapType.DropDownItems.Count > 0)
					Me.stlRegion.Text = ""
					Me.stlRasterItem.Text = ""
					Me.stlCoordinates.Text = ""
					Me.RefreshStatusBar_MapName()

					' LoadedFirstMap is raised only on the first switch into Map mode; the flag
					' then stays set for the form's lifetime.
					If Me._IsFirstResized = False Then
						RaiseEvent LoadedFirstMap()
						Me._IsFirstResized = True
					End If

				Case clsMap.eMapModus.OverviewMap
					Me.OverViewMap.Visible = True
					Me.GMapControl.Visible = False
					Me.cmdMapModus.Text = "Karte anzeigen"
					Me.cboRegion.Visible = (Me.cboRegion.DropDownItems.Count > 0)
					Me.cboMapType.Visible = False
					Me.cboBundeslaender.Visible = Me._IsShowBundeslaender

					' Reference system and region labels are filled only when a Bundesland is set;
					' otherwise they keep their previous text.
					If Not Me._Bundesland Is Nothing Then
						Me.stlReferenzsystem.Text = Me._Bundesland.Raster.RasterFeaturesName
						Me.stlRegion.Text = Me._Bundesland.Name
					End If

					Me.stlRasterItem.Text = ""
					Me.stlCoordinates.Text = ""
			End Select
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Each call resets _User_Drawing. Only DrawLine and DrawPolygon set it again and start a fresh
	''' vertex list. DrawRect sets it later, on MouseDown.
	''' </summary>
	Private Sub SetNewMapFunction(MapFunction As clsMap.eMapFunction)
		Try
			Me._MapFunction = MapFunction
			Me._User_Drawing = False

			Select Case Me._MapFunction
				Case clsMap.eMapFunction.DrawLine
					Me.GMapControl.Cursor = Cursors.Arrow
					Me.Cursor = Cursors.Arrow
					Me.GMapControl.CanDragMap = False
					Me.GMapControl.DragButton = MouseButtons.Left

					Me._User_Points.Clear()
					Me._User_Drawing = True

				Case clsMap.eMapFunction.DrawPoint
					Me.GMapControl.Cursor = Cursors.Arrow
					Me.Cursor = Cursors.Arrow
					Me.GMapControl.CanDragMap = False
					Me.GMapControl.DragButton = MouseButtons.Left

				Case clsMap.eMapFunction.DrawPolygon
					Me.GMapControl.Cursor = Cursors.Arrow
					Me.Cursor = Cursors.Arrow
					Me.GMapControl.CanDragMap = False
					Me.GMapControl.DragButton = MouseButtons.Left

					Me._User_Points.Clear()
					Me._User_Drawing = True

				Case clsMap.eMapFunction.DrawRect
					Me.GMapControl.Cursor = Cursors.Arrow
					Me.Cursor = Cursors.Arrow
					Me.GMapControl.CanDragMap = False
					Me.GMapControl.DragButton = MouseButtons.Left

				' Dragging is turned off only when editing is allowed. Without _AllowEdit, the map
				' keeps its previous drag setting, but the drag button is still set to left.
				Case clsMap.eMapFunction.SetPoint
					If Me._AllowEdit = True Then
						Me.GMapControl.Cursor = Cursors.Arrow
						Me.cmdSetPoint.Checked = True
						Me.cmdPan.Checked = False
						Me.Cursor = Cursors.Arrow
						Me.GMapControl.CanDragMap = False
					End If

					Me.GMapControl.DragButton = MouseButtons.Left
				Case clsMap.eMapFunction.Pan
					Me.GMapControl.Cursor = Cursors.Hand
					Me.cmdSetPoint.Checked = False
					Me.cmdPan.Checked = True
					Me.Cursor = Cursors.Hand
					Me.GMapControl.CanDragMap = True

					Me.GMapControl.DragButton = MouseButtons.Left
				Case clsMap.eMapFunction.ZoomIn
					Me.GMapControl.Cursor = Cursors.Hand
					Me.cmdSetPoint.Checked = False
					Me.cmdPan.Checked = False
					Me.Cursor = Cursors.Hand
					Me.GMapControl.CanDragMap = True

					' In the zoom tools, dragging moves to the right button, so a left click is
					' left free to zoom by one step in MouseClick.
					Me.GMapControl.DragButton = MouseButtons.Right
				Case clsMap.eMapFunction.ZoomOut
					Me.GMapControl.Cursor = Cursors.Hand
					Me.cmdSetPoint.Checked = False
					Me.cmdPan.Checked = False
					Me.Cursor = Cursors.Hand

					Me.GMapControl.CanDragMap = True
					Me.GMapControl.DragButton = MouseButtons.Right

			End Select
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Controls which buttons are visible and enabled for the control mode: Digitalisierung for
	''' user drawing, Fundpunktanzeige for a single find point. The zoom, pan, search and separator
	''' states after the Select apply to both.
	''' </summary>
	Private Sub SetButtonsEnabled()
		Try
			Select Case Me._MapControlModus
				Case clsMap.eMapControlModus.Digitalisierung
					Me.cmdSetPoint.Visible = False
					Me.cmdDeletePoint.Visible = False
					Me.cmdAddUserLine.Visible = Me._AllowUserDrawLines
					Me.cmdAddUserPoint.Visible = Me._AllowUserDrawPoints
					Me.cmdAddUserPoly.Visible = Me._AllowUserDrawPolygons
					Me.cmdAddUserRect.Visible = Me._AllowUserDrawRects
					' The clear button appears if at least one drawing kind is permitted.
					Me.cmdClearUserObjects.Visible = Me._AllowUserDrawLines Or Me._AllowUserDrawPoints Or Me._AllowUserDrawPolygons Or Me._AllowUserDrawRects
					Me.cmdZoomToPoint.Visible = False
					Me.cmdZoomToGeometries.Visible = False
					Me.cmdVectorVisible.Visible = False
					Me.cmdDeletePoint2.Visible = False

					Me.cmdApply.Text = "Geometrieobjekte übernehmen"
					' Grid lines are offered only when the application type is FIS_MultiBaseCS and
					' the user is an administrator.
					Me.cmdShowGridLines.Visible = Me._App.Version.AppType = eAppType.FIS_MultiBaseCS And Me._App.User.UserGroup = clsEnums.eUserGroup.Administrator
					Me.cmdApply.Enabled = Me.UserGeometrieCount > 0

					Me.cmdAddUserLine.Checked = (Me._MapFunction = clsMap.eMapFunction.DrawLine)
					Me.cmdAddUserPoint.Checked = (Me._MapFunction = clsMap.eMapFunction.DrawPoint)
					Me.cmdAddUserPoly.Checked = (Me._MapFunction = clsMap.eMapFunction.DrawPolygon)
					Me.cmdAddUserRect.Checked = (Me._MapFunction = clsMap.eMapFunction.DrawRect)
				Case clsMap.eMapControlModus.Fundpunktanzeige
					Me.cmdSetPoint.Visible = True
					Me.cmdDeletePoint.Visible = True
					Me.cmdAddUserLine.Visible = False
					Me.cmdAddUserPoint.Visible = False
					Me.cmdAddUserPoly.Visible = False
					Me.cmdAddUserRect.Visible = False
					Me.cmdClearUserObjects.Visible = False

					Me.cmdZoomToPoint.Visible = True
					Me.cmdZoomToGeometries.Visible = True
					Me.cmdVectorVisible.Visible = True

					Me.cmdApply.Text = "Fundpunkt übernehmen"
					Me.cmdShowGridLines.Visible = Me._App.Version.AppType = eAppType.FIS_MultiBaseCS And Me._App.User.UserGroup = clsEnums.eUserGroup.Administrator

					' Setting a point is possible only while no find point exists; deleting and
					' applying need an existing one. All three also require _AllowEdit.
					Me.cmdSetPoint.Enabled = Me._Fundpunkt Is Nothing And Me._AllowEdit
					Me.cmdDeletePoint.Enabled = Not Me._Fundpunkt Is Nothing And Me._AllowEdit
					Me.cmdDeletePoint2.Enabled = Not Me._Fundpunkt Is Nothing And Me._AllowEdit

					Me.cmdSetPoint.Checked = (Me._MapFunction = clsMap.eMapFunction.SetPoint)
					Me.cmdApply.Enabled = Not Me._Fundpunkt Is Nothing And Me._AllowEdit

					If Me.OL_FindSpots.Markers.Count > 0 Then
						Me.cmdZoomToPoint.Enabled = True
					Else
						Me.cmdZoomToPoint.Enabled = False
					End If

					' Zoom-to-geometries and vector visibility need at least one route, polygon or
					' point marker across the three vector overlays.
					If (Me.OL_Lines.Routes.Count + Me.OL_Polygons.Polygons.Count + Me.OL_Points.Markers.Count) > 0 Then
						Me.cmdZoomToGeometries.Enabled = True
						Me.cmdVectorVisible.Enabled = True
					Else
						Me.cmdZoomToGeometries.Enabled = False
						Me.cmdVectorVisible.Enabled = False
					End If
			End Select

			Me.cmdZoomIn.Checked = (Me._MapFunction = clsMap.eMapFunction.ZoomIn)
			Me.cmdZoomOut.Checked = (Me._MapFunction = clsMap.eMapFunction.ZoomOut)
			Me.cmdPan.Checked = (Me._MapFunction = clsMap.eMapFunction.Pan)
			Me.cmdSeachOrt.Checked = Not Me.KryptonSplitContainer.Panel1Collapsed
			' The separator is shown only if at least one of its neighbouring buttons is visible.
			Me.ToolStripSeparator6.Visible = (Me.cmdShowGridLines.Visible = True Or Me.cmdEditData.Visible = True)
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Toggles the place search panel. Its data, proxy, projection and application are loaded only
	''' when the panel is about to open, not on close.
	''' </summary>
	Private Sub ChangeSearchPlacesVisible()
		Try
			Dim OldCursor As Cursor
			Dim OldCursor_GMap As Cursor

			' Both cursors are saved before the wait cursor is set, and the Finally block restores
			' them even if loading fails.
			If Me.KryptonSplitContainer.Panel1Collapsed = True Then
				OldCursor = Me.Cursor
				OldCursor_GMap = Me.GMapControl.Cursor

				Me.Cursor = Cursors.WaitCursor
				Me.GMapControl.Cursor = Cursors.WaitCursor

				Try

				' Without a region file, the search is loaded with an empty path.
				If Not Me._RegionFile Is Nothing Then
					Me.SearchPlaces.LoadData(Me._RegionFile.DataFilePath)
				Else
					Me.SearchPlaces.LoadData("")
				End If

				Me.SearchPlaces.Proxy = Me._Optionen.ProxySettings.Proxy
				Me.SearchPlaces.PROJ4 = Me.Proj4WGS
				Me.SearchPlaces.Application = Me._App

				Finally
				Me.Cursor = OldCursor
				Me.GMapControl.Cursor = OldCursor_GMap
				End Try
			End If

			' The checked state of the search button is derived from the panel after the toggle,
			' so the two stay in step.
			Me.KryptonSplitContainer.Panel1Collapsed = Not Me.KryptonSplitContainer.Panel1Collapsed
			Me.cmdSeachOrt.Checked = Not Me.KryptonSplitContainer.Panel1Collapsed

			If Not Me.KryptonSplitContainer.Panel1Collapsed Then Me.SearchPlaces.SetFocus()
		Catch ex As Exception
		End Try
	End Sub
#Region "Events: Status- und Befehlsleiste"

	Private Sub cmdSeachOrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeachOrt.Click
		Me.ChangeSearchPlacesVisible()
	End Sub
	Private Sub cmdMapModus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMapModus.Click
		Try
			Select Case Me._MapModus
				Case clsMap.eMapModus.Map
					Me.SetNewMapModus(clsMap.eMapModus.OverviewMap)
				Case clsMap.eMapModus.OverviewMap
					' A position of exactly 0,0 latitude and longitude counts as no area chosen
					' yet, so the switch to Map mode is refused with a message.
					If Me.GMapControl.Position.Lat = 0R And Me.GMapControl.Position.Lng = 0R Then
						MessageBox.Show("Es wurde bisher kein darzustellender Kartenbereich ausgewählt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Else
						Me.SetNewMapModus(clsMap.eMapModus.Map)
					End If
			End Select
		Catch ex As Exception
		End Try
	End Sub

#End Region

#Region "Events für die Übersichtskarte"
	''' <summary>
	''' Shows the raster item under the mouse in the status bar as "Value: Name", for example Value
	''' "12" and Name "Nord" give "12: Nord". With a blank Value only the name is shown.
	''' </summary>
	Private Sub OverViewMap_OverRasterItem(ByVal RasterItem As clsRasterItem) Handles OverViewMap.OverRasterItem
		Try
			If Not RasterItem Is Nothing Then
				Me.stlMap.Text = ""
				If RasterItem.Value.Trim <> "" Then
					Me.stlRasterItem.Text = RasterItem.Value + ": " + RasterItem.Name
				Else
					Me.stlRasterItem.Text = RasterItem.Name
				End If

				' A raster with neither value nor name still gets a placeholder label.
				If Me.stlRasterItem.Text = "" Then Me.stlRasterItem.Text = "unbenanntes Raster"
				Me.StatusStrip.Refresh()
			Else
				Me.stlMap.Text = ""
				Me.stlRasterItem.Text = ""
			End If
		Catch ex As Exception
			Me.stlMap.Text = ""
			Me.stlRasterItem.Text = ""
		End Try
	End Sub
	''' <summary>
	''' Before the state list opens, only the entry whose tagged Bundesland has the same Name as the
	''' current one is checked. Items that are not ToolStripButtons are skipped.
	''' </summary>
	Private Sub cboBundeslaender_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBundeslaender.DropDownOpening
		Try
			Dim DropDownItem As System.Windows.Forms.ToolStripButton
			Dim BtnDDObj As Object
			Dim Bundesland As clsBundesland

			For Each BtnDDObj In Me.cboBundeslaender.DropDownItems
				If TypeOf BtnDDObj Is System.Windows.Forms.ToolStripButton Then
					DropDownItem = CType(BtnDDObj, System.Windows.Forms.ToolStripButton)
					BtnDDObj.Checked = False

					If Not Me._Bundesland Is Nothing Then
						Bundesland = TryCast(DropDownItem.Tag, clsBundesland)
						If Not Bundesland Is Nothing Then
							If Bundesland.Name = Me._Bundesland.Name Then BtnDDObj.Checked = True
						End If
					End If
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' The entry whose provider Id matches the control's current provider is checked, and all
	''' others are unchecked.
	''' </summary>
	Private Sub cboMapType_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMapType.DropDownOpening
		Try
			Dim DropDownItem As System.Windows.Forms.ToolStripButton
			Dim GMapProvider As GMapProvider

			For Each DropDownItem In Me.cboMapType.DropDownItems
				GMapProvider = CType(DropDownItem.Tag, GMapProvider)
				If GMapProvider.Id = Me.GMapControl.MapProvider.Id Then
					DropDownItem.Checked = True
				Else
					DropDownItem.Checked = False
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub
	Private Sub cboBundeslaender_Select(ByVal sender As Object, ByVal e As EventArgs)
		Try
			Dim Bundesland As clsBundesland

			' The entry's Tag carries the clsBundesland; entries without one are ignored.
			Bundesland = TryCast(sender.Tag, clsBundesland)
			If Not Bundesland Is Nothing Then Me.SetNewBundesland(Bundesland.Bundesland)
		Catch ex As Exception
		End Try
	End Sub
	Private Sub cboMapType_Select(ByVal sender As Object, ByVal e As EventArgs)
		Try
			Dim md As GMapProvider
			' Pending messages are processed before the wait cursor is set and the provider is
			' swapped.
			System.Windows.Forms.Application.DoEvents()
			Me.Cursor = Cursors.WaitCursor

			md = CType(sender.Tag, GMapProvider)
			Me.GMapControl.MapProvider = md
			' The provider Id is stored in the form settings under GMap_LastMapType, so the chosen
			' map type is remembered.
			Me._App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, Me.cRegistryName, "GMap_LastMapType", md.Id.ToString)
		Catch ex As Exception
		Finally
			' The cursor is reset to Default, not to whatever cursor was active before.
			Me.Cursor = Cursors.Default
		End Try
	End Sub

	''' <summary>
	''' A double click on a raster item opens the tile map zoomed to the bounding envelope of that
	''' item's polygon.
	''' </summary>
	Private Sub OverViewMap_RasterItemDoubleClick(RasterItem As clsRasterItem) Handles OverViewMap.RasterItemDoubleClick
		Try
			Dim Extent As DotSpatial.Data.Extent

			Me._App.NetObjects.CoordSys.FromPROJ4String(RasterItem.PROJ4)
			Extent = New DotSpatial.Data.Extent(RasterItem.Polygon.EnvelopeInternal)

			' ProjectPoint is called on the extent corners only when the item's coordinate system
			' differs from Proj4WGS.
			If Me._App.NetObjects.CoordSys.IsEqual(Me.Proj4WGS) = False Then
				Me._App.NetObjects.Projection.ProjectPoint(Extent.MinX, Extent.MinY, RasterItem.PROJ4, Me.Proj4WGS)
				Me._App.NetObjects.Projection.ProjectPoint(Extent.MaxX, Extent.MaxY, RasterItem.PROJ4, Me.Proj4WGS)
			End If

			' Map mode is set first, so the GMap control is visible when ZoomToRect runs.
			Me.SetNewMapModus(clsMap.eMapModus.Map)
			Me.ZoomToRect(Extent)
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' A finished selection box in the overview map is handled like a raster double click: corners
	''' are passed to ProjectPoint when its PROJ4 is not WGS, then the map view opens zoomed to the
	''' box.
	''' </summary>
	Private Sub OverViewMap_SelectBoxFinal(SelectBox As DotSpatial.Data.Extent, Proj4 As String) Handles OverViewMap.SelectBoxFinal
		Try
			Me._App.NetObjects.CoordSys.FromPROJ4String(Proj4)
			If Me._App.NetObjects.CoordSys.IsEqual(Me.Proj4WGS) = False Then
				Me._App.NetObjects.Projection.ProjectPoint(SelectBox.MinX, SelectBox.MinY, Proj4, Me.Proj4WGS)
				Me._App.NetObjects.Projection.ProjectPoint(SelectBox.MaxX, SelectBox.MaxY, Proj4, Me.Proj4WGS)
			End If

			Me.SetNewMapModus(clsMap.eMapModus.Map)
			Me.ZoomToRect(SelectBox)
		Catch ex As Exception
		End Try
	End Sub
#End Region

#Region "Events für die Karte"

	Private Sub GMapControl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GMapControl.KeyDown
		Try
			Select Case e.KeyCode
				Case Keys.F
					If e.Control = True Then
						' Ctrl+F only opens the search panel; when the panel is already open, the
						' key does nothing.
						If Me.KryptonSplitContainer.Panel1Collapsed = True Then Me.ChangeSearchPlacesVisible()
					End If
			End Select
		Catch ex As Exception
		End Try
	End Sub
	Private Sub GMapControl_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseClick
		Dim latlng As PointLatLng
		Dim NewMarker As GMapMarker

		' The click position is converted to latitude and longitude once and used by the SetPoint,
		' Pan and zoom branches.
		latlng = Me.GMapControl.FromLocalToLatLng(e.X, e.Y)

		Try
			Select Case Me._MapFunction
				Case clsMap.eMapFunction.SetPoint
					' The find point is created from the click in WGS. The marker is then placed
					' at Y as latitude and X as longitude.
					Me._Fundpunkt = New clsFundpunkt
					Me._Fundpunkt.SetNewFundpunkt(latlng.Lng, latlng.Lat, Me.Proj4WGS)

					Dim MarkerLocation As New GMap.NET.PointLatLng(Me._Fundpunkt.Y, Me._Fundpunkt.X)
					Dim Marker As New GMap.NET.WindowsForms.Markers.GMarkerGoogle(MarkerLocation, GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green)
					Marker.ToolTipMode = MarkerTooltipMode.OnMouseOver
					Marker.ToolTipText = "Fundpunkt"

					NewMarker = Marker
					Me.OL_FindSpots.Markers.Add(NewMarker)

					' After one point is placed, the tool falls back to Pan, so each SetPoint
					' activation places a single point.
					Me.SetNewMapFunction(clsMap.eMapFunction.Pan)

					Me.SetButtonsEnabled()
				Case clsMap.eMapFunction.Pan

					Me.GMapControl.Position = latlng

				Case clsMap.eMapFunction.ZoomIn

					Me.GMapControl.Position = latlng
					' Zooming recentres on the click first, then steps the zoom level by one.
					Me.GMapControl.Zoom = Me.GMapControl.Zoom + 1.0

				Case clsMap.eMapFunction.ZoomOut

					Me.GMapControl.Position = latlng
					Me.GMapControl.Zoom = Me.GMapControl.Zoom - 1.0

				Case clsMap.eMapFunction.DrawLine
					' Vertices are stored as screen pixels rather than coordinates; they are
					' converted on the double click, while map dragging stays disabled by
					' SetNewMapFunction. A right click drops the most recent vertex and repaints.
					If e.Button = Windows.Forms.MouseButtons.Left Then
						Me._User_Points.Add(e.Location)
					Else
						Me._User_Points.RemoveAt(Me._User_Points.Count - 1)
						Me.GMapControl.Invalidate()
					End If

				Case clsMap.eMapFunction.DrawPolygon
					If e.Button = Windows.Forms.MouseButtons.Left Then
						Me._User_Points.Add(e.Location)
					Else
						Me._User_Points.RemoveAt(Me._User_Points.Count - 1)
						Me.GMapControl.Invalidate()
					End If

				Case clsMap.eMapFunction.DrawPoint
					Dim Marker As Markers.GMarkerGoogle

					Marker = New GMarkerGoogle(GMapControl.FromLocalToLatLng(e.X, e.Y), GMarkerGoogleType.red_dot)
					' When only one user geometry is allowed and one already exists, the existing
					' ones are cleared before the new marker is added.
					If Me.UserGeometrieCount > 0 And Me._AllowUserDrawOnlyOne = True Then Me.ClearUserObjects()

					Me.OL_User_Points.Markers.Add(Marker)
					Me.SetButtonsEnabled()

				' Rectangles are built in MouseDown and MouseMove, so a plain click does nothing
				' here.
				Case clsMap.eMapFunction.DrawRect

			End Select
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' A left double click finishes the line or polygon being drawn from the screen vertices
	''' collected by MouseClick.
	''' </summary>
	Private Sub GMapControl_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseDoubleClick
		Try
			Dim Line As GMapRoute
			Dim PointsLatLng As List(Of PointLatLng)
			Dim i As Integer
			Dim Polygon As GMapPolygon

			Select Case e.Button
				Case Windows.Forms.MouseButtons.Left
					Select Case Me._MapFunction
						Case clsMap.eMapFunction.DrawLine
							' A line needs at least two vertices; with fewer, the vertices are
							' discarded and nothing is added.
							If Me._User_Points.Count < 2 Then
								Me._User_Points.Clear()
								Exit Sub
							End If

							PointsLatLng = New List(Of PointLatLng)

							For i = 0 To Me._User_Points.Count - 1
								PointsLatLng.Add(Me.GMapControl.FromLocalToLatLng(Me._User_Points(i).X, Me._User_Points(i).Y))
							Next
							Line = New GMapRoute(PointsLatLng, "")
							With Line
								.Stroke = New Pen(Me._User_Pen_Color, 2.0F)
							End With

							If Me.UserGeometrieCount > 0 And Me._AllowUserDrawOnlyOne = True Then Me.ClearUserObjects()
							Me.OL_User_Lines.Routes.Add(Line)
							Me._User_Points.Clear()

							Me.SetButtonsEnabled()

						Case clsMap.eMapFunction.DrawPolygon
							' A polygon needs at least three vertices; with fewer, the vertices
							' are discarded.
							If Me._User_Points.Count < 3 Then
								Me._User_Points.Clear()
								Exit Sub
							End If

							PointsLatLng = New List(Of PointLatLng)

							For i = 0 To Me._User_Points.Count - 1
								PointsLatLng.Add(Me.GMapControl.FromLocalToLatLng(Me._User_Points(i).X, Me._User_Points(i).Y))
							Next
							' The ring is closed by repeating the first vertex, so three clicks
							' give four coordinates.
							PointsLatLng.Add(Me.GMapControl.FromLocalToLatLng(Me._User_Points(0).X, Me._User_Points(0).Y))

							Polygon = New GMapPolygon(PointsLatLng, "")
							With Polygon
								.Stroke = New Pen(Me._User_Pen_Color, 2.0F)
							End With

							' The new shape replaces the existing user geometries when only one is
							' allowed. The vertex list is emptied so the next shape starts fresh.
							If Me.UserGeometrieCount > 0 And Me._AllowUserDrawOnlyOne = True Then Me.ClearUserObjects()
							Me.OL_User_Polygons.Polygons.Add(Polygon)
							Me._User_Points.Clear()

							Me.SetButtonsEnabled()
					End Select
			End Select

		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' A left press in DrawRect anchors the rectangle's start corner and clears the previous
	''' rectangle. Invalidate repaints the control.
	''' </summary>
	Private Sub GMapControl_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseDown
		Try
			Select Case e.Button
				Case Windows.Forms.MouseButtons.Left
					Select Case Me._MapFunction
						Case clsMap.eMapFunction.DrawRect
							Me._User_Point_Start = e.Location
							Me._User_Rect = Rectangle.Empty
							Me._User_Drawing = True

							Me.GMapControl.Invalidate()
					End Select
			End Select
		Catch ex As Exception
		End Try
	End Sub
	Private Sub GMapControl_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GMapControl.MouseMove
		Try
			' The coordinate timer is started on the first move, and its Tag always holds the
			' latest cursor position as latitude and longitude.
			If Me.TimerCoords.Enabled = False Then Me.TimerCoords.Enabled = True
			Me.TimerCoords.Tag = Me.GMapControl.FromLocalToLatLng(e.X, e.Y)

			Select Case Me._MapFunction
				Case clsMap.eMapFunction.DrawRect
					' The rectangle is normalised so width and height are never negative. For
					' example, start (100,50) and cursor (40,80) give X=40, Y=50, Width=60,
					' Height=30.
					Me._User_Rect.Width = Math.Abs(e.X - Me._User_Point_Start.X)
					Me._User_Rect.Height = Math.Abs(e.Y - Me._User_Point_Start.Y)
					Me._User_Rect.X = Math.Min(e.X, Me._User_Point_Start.X)
					Me._User_Rect.Y = Math.Min(e.Y, Me._User_Point_Start.Y)

					Me.GMapControl.Invalidate()

				Case clsMap.eMapFunction.DrawLine, clsMap.eMapFunction.DrawPolygon
					' The current cursor position is kept for the line or polygon preview, and
					' Invalidate repaints the control.
					Me._User_Point_Current = e.Location
					Me.GMapControl.Invalidate()

			End Select
		Catch ex As Exception
		End Try

	End Sub

#End Region

End Class
