' Builds and serves the viewer's background-map menu and WMS-overlay menu, switches the tile
' provider, handles left clicks on the map and finds the map objects under a click or drag
' rectangle. InsertMaps and InsertOverlayMaps fill the drop-downs with items whose Tag carries a
' GMapProvider, a WMS service key or a command string. SelectMapType and SelectOverlay read that
' Tag back when an item is clicked, and cboMapType_DropDownOpening re-derives check marks and
' visibility from the current GMapControl state each time the menu opens. SetMapProvider checks
' credentials, picks the tile cache mode, clamps zoom to the provider's limits and stores the
' choice in the registry. Both identify routines collect matches as udtIdentifyItem entries and
' pass the whole list on through the ItemsIdentify event.
#Region "Imports"


Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices.ComTypes
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.Calculations.Interpolation
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.NTSExtension
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports NetTopologySuite.LinearReferencing
Imports OpenLocationCode
Imports SQLite
Imports ZetaHtmlEditControl
Imports ZetaHtmlEditControl.Utils.CssInlineParser
#End Region


Partial Public Class GMapViewer
	Inherits UserControl

#Region "private subs"

	''' <summary>
	''' Centres both map controls on one point, with X as longitude and Y as latitude, as the
	''' PointLatLng(Y, X) call shows. Does nothing until the control is loaded. The zoom never drops
	''' below 13: zoom 10 becomes 13, and zoom 15 stays 15.
	''' </summary>
	Public Sub ZoomToPoint(X As Double, Y As Double)
		If _IsLoaded = False Then Exit Sub
		' CInt rounds a fractional zoom before the minimum is applied, so 9.6 becomes 10 and is
		' then raised to 13.
		Dim lZoom = CInt(GMapControl.Zoom)
		If lZoom < 13 Then lZoom = 13
		GMapControl.SuspendLayout()
		GMapControl.Position = New PointLatLng(Y, X)
		' The zoom is only assigned when it actually differs, so an unchanged level does not
		' trigger a zoom change on the control.
		If GMapControl.Zoom <> lZoom Then
			GMapControl.Zoom = lZoom
		End If
		GMapControl.ResumeLayout()
		' The DotSpatial view becomes a square reaching cRectExpand in each direction around the
		' same point, so both maps show the same location.
		DotSpatialMapControl.ViewExtents = New Extent(X - cRectExpand, Y - cRectExpand, X + cRectExpand, Y + cRectExpand)
		DotSpatialMapControl.Invalidate()
		SetMapPadding(False)
	End Sub

	''' <summary>
	''' Rebuilds the overlay menu with one submenu per Bundesland and one item per WMS service.
	''' Names of the form "Category: Name" go into a category submenu. Only the most recently
	''' created category is compared, so entries must arrive grouped by prefix to share one submenu:
	''' "A: x", "A: y", "B: z" gives two category submenus.
	''' </summary>
	Private Sub InsertOverlayMaps()
		Dim oMenuItem As ToolStripMenuItem = Nothing
		Dim oMenuItemCategory As ToolStripMenuItem = Nothing
		Dim oParent As ToolStripMenuItem
		Dim oWMSService As clsWMSService = Nothing
		Dim bVisible As Boolean = False
		' The menu and the _OverlayMaps dictionary are cleared together, so calling this again
		' rebuilds both without duplicates.
		cboOverlays.DropDownItems.Clear()
		_OverlayMaps.Clear()

		For Each eBundesland In WMSServices.GetWMSBundeslandSorted
			oParent = New ToolStripMenuItem
			oParent.Text = NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(eBundesland)
			' The category is reset for each Bundesland, so a category from the previous state is
			' never reused.
			oMenuItemCategory = Nothing

			For Each oEntry In WMSServices.GetWMSServiceKeysSortedByName(eBundesland)
				oWMSService = WMSServices.GetWMSServiceByKey(oEntry.Value)
				' Keys that resolve to no service get no menu item and are not added to
				' _OverlayMaps.
				If oWMSService Is Nothing = True Then Continue For
				Dim sText = oEntry.Key
				' iPos > 0 needs at least one character before the colon. "Geologie: Karte" gives
				' category "Geologie" and item "Karte". A missing colon, or a colon in first
				' position, falls through to the flat branch, which uses the full key as the item
				' text.
				Dim iPos = sText.IndexOf(":")
				If iPos > 0 Then
					If oMenuItemCategory IsNot Nothing = True Then
						If oMenuItemCategory.Text <> sText.Substring(0, iPos) Then
							oMenuItemCategory = New ToolStripMenuItem
							oMenuItemCategory.Text = sText.Substring(0, iPos)
							oParent.DropDownItems.Add(oMenuItemCategory)
						End If
					Else
						oMenuItemCategory = New ToolStripMenuItem
						oMenuItemCategory.Text = sText.Substring(0, iPos)
						oParent.DropDownItems.Add(oMenuItemCategory)
					End If


					oMenuItem = New ToolStripMenuItem(sText.Substring(iPos + 1).Trim, Nothing, AddressOf SelectOverlay)
					' The service key in Tag is what SelectOverlay toggles and what
					' DoIdentifyItemsWMS later checks with IsOverlayVisible.
					oMenuItem.Tag = oWMSService.Key
					oMenuItem.AutoSize = True
					oMenuItemCategory.DropDownItems.Add(oMenuItem)
					' The same service can appear under several names, so the key is added to
					' _OverlayMaps only once.
					If _OverlayMaps.ContainsKey(oWMSService.Key) = False Then _OverlayMaps.Add(oWMSService.Key, oWMSService)
					bVisible = True
				Else
					oMenuItem = New ToolStripMenuItem(oEntry.Key, Nothing, AddressOf SelectOverlay)
					oMenuItem.Tag = oWMSService.Key
					oMenuItem.AutoSize = True
					oParent.DropDownItems.Add(oMenuItem)
					If _OverlayMaps.ContainsKey(oWMSService.Key) = False Then _OverlayMaps.Add(oWMSService.Key, oWMSService)
					bVisible = True
				End If
			Next

			' A Bundesland submenu is added even if none of its services resolved.
			cboOverlays.DropDownItems.Add(oParent)
		Next

		' The overlay button stays hidden unless at least one service produced a menu item.
		cboOverlays.Visible = bVisible

	End Sub

	''' <summary>
	''' Rebuilds the map-type menu. It has one submenu per provider group, and each provider item
	''' carries its GMapProvider in Tag. ExcludeGMapMaps is passed to both queries. After the groups
	''' come the command items "Kein Hintergrund" (only when _AllowNoBackgroundMap is set) and
	''' "Zurücksetzen". SelectMapType dispatches on their string tags.
	''' </summary>
	Private Sub InsertMaps()
		Dim oMenuItem As ToolStripMenuItem
		Dim oParent As ToolStripMenuItem
		cboMapType.DropDownItems.Clear()

		For Each entry In GMapMaps.GetMapProviderGroupsSorted(ExcludeGMapMaps)
			oParent = New ToolStripMenuItem
			oParent.Text = entry.Key
			oParent.Image = clsGMapFunctions.GetMapProviderGroupIcon16(entry.Key)

			For Each oEntry In GMapMaps.GetMapProvidersSorted(entry.Key, ExcludeGMapMaps)
				oMenuItem = New ToolStripMenuItem(oEntry.Key, Nothing, AddressOf SelectMapType)
				oMenuItem.Tag = oEntry.Value
				oMenuItem.AutoSize = True
				oParent.DropDownItems.Add(oMenuItem)
			Next

			cboMapType.DropDownItems.Add(oParent)
		Next
		Dim oItem As ToolStripItem
		If _AllowNoBackgroundMap = True Then
			'Add Kein Hintergrund
			oItem = New ToolStripSeparator
			oItem.Tag = ""
			cboMapType.DropDownItems.Add(oItem)
			oMenuItem = New ToolStripMenuItem("Kein Hintergrund", Nothing, AddressOf SelectMapType)
			oMenuItem.Tag = "Kein Hintergrund"
			cboMapType.DropDownItems.Add(oMenuItem)
		End If

		oItem = New ToolStripSeparator
		oItem.Tag = ""
		cboMapType.DropDownItems.Add(oItem)
		oMenuItem = New ToolStripMenuItem("Zurücksetzen", Nothing, AddressOf SelectMapType)
		oMenuItem.Tag = "Zurücksetzen"
		cboMapType.DropDownItems.Add(oMenuItem)

	End Sub

#End Region

#Region "Ereignisse"

	''' <summary>
	''' Check marks and visibility are recomputed every time the menu opens, rather than when an
	''' item is selected. The walk covers three levels: top items, their children and grandchildren.
	''' A provider item is checked only if it is the current GMapControl provider and that control
	''' is visible, and its ancestors are then checked as well.
	''' </summary>
	Private Sub cboMapType_DropDownOpening(sender As Object, e As EventArgs) Handles cboMapType.DropDownOpening
		' The event is raised before the check marks are computed, so handlers can change state
		' that the loop below then reflects.
		RaiseEvent ContextMenu_MapType_BeforeOpening()

		For Each item In cboMapType.DropDownItems
			' Separators and any other non-menu items at the top level are skipped.
			If TypeOf item Is ToolStripMenuItem = False Then Continue For
			Dim oMenuItemParent = CType(item, ToolStripMenuItem)
			oMenuItemParent.Checked = False

			If oMenuItemParent.DropDownItems.Count > 0 Then
				For Each oMenuItem As ToolStripMenuItem In oMenuItemParent.DropDownItems
					For Each oMenuItemObj As ToolStripMenuItem In oMenuItem.DropDownItems
						If oMenuItemObj.Tag Is Nothing Then Continue For

						If TypeOf (oMenuItemObj.Tag) Is GMapProvider = False Then Continue For
						Dim oMapProvider As GMapProvider = CType(oMenuItemObj.Tag, GMapProvider)
						oMenuItemObj.Visible = True
						oMenuItemObj.Checked = False
						' Excluded providers are hidden by comparing the GUID text normalised by
						' FormatGUID_Std, the same form SetMapProvider uses to compare provider
						' keys.
						If ExcludeGMapMaps.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oMapProvider.Id.ToString)) = True Then
							oMenuItemObj.Visible = False
						End If

						If oMapProvider.Id = GMapControl.MapProvider.Id AndAlso GMapControl.Visible = True Then
							oMenuItemObj.Checked = True
							oMenuItem.Checked = True
							oMenuItemParent.Checked = True
						End If
					Next

					' Second-level items without a GMapProvider tag, such as category nodes, keep
					' their state apart from the check propagated by their children.
					If oMenuItem.Tag Is Nothing Then Continue For

					If TypeOf (oMenuItem.Tag) Is GMapProvider = False Then Continue For
					Dim oMapProviderP As GMapProvider = CType(oMenuItem.Tag, GMapProvider)
					oMenuItem.Visible = True
					oMenuItem.Checked = False
					If ExcludeGMapMaps.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oMapProviderP.Id.ToString)) = True Then
						oMenuItem.Visible = False
					End If

					If oMapProviderP.Id = GMapControl.MapProvider.Id AndAlso GMapControl.Visible = True Then
						oMenuItem.Checked = True
						oMenuItemParent.Checked = True
					End If
				Next
			End If

			' For command entries, "Zurücksetzen" is never shown as checked and "Kein Hintergrund"
			' is checked while the DotSpatial control is visible. Any other tag changes nothing.
			If oMenuItemParent.Tag IsNot Nothing Then
				Select Case oMenuItemParent.Tag.ToString

					Case "Zurücksetzen" : oMenuItemParent.Checked = False
					Case "Kein Hintergrund"
						oMenuItemParent.Checked = DotSpatialMapControl.Visible
					Case Else
						Continue For
				End Select
			End If

		Next
	End Sub

	''' <summary>
	''' Returns an empty string on success, or a German message when required credentials are
	''' missing. In the failure case it returns before anything on the control changes. The three
	''' Bing variants need BingAPIKey, and the three Here variants need both HereMapAppCode and
	''' HereMapAppID. All other providers pass without a check.
	''' </summary>
	Public Function SetMapProvider(oMapProvider As GMapProvider) As String
		Dim iMinZoom = 0
		Dim iMaxZoom = 0

		Dim bDoZoomToFullExtent As Boolean = False

		Dim sProviderKey = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oMapProvider.Id.ToString)

		If sProviderKey = clsGMapFunctions.GetGUIDFromEnum(clsGMapFunctions.eStandardWebTileMaps.BingHybridMapProvider) Then
			If BingAPIKey.Trim = "" Then Return "Zur Nutzung der Bing-Maps Karten ist die Angabe eines Bing-API-Keys erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie den Bing-API-Key in den Optionen an."
		ElseIf sProviderKey = clsGMapFunctions.GetGUIDFromEnum(clsGMapFunctions.eStandardWebTileMaps.BingMapProvider) Then
			If BingAPIKey.Trim = "" Then Return "Zur Nutzung der Bing-Maps Karten ist die Angabe eines Bing-API-Keys erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie den Bing-API-Key in den Optionen an."
		ElseIf sProviderKey = clsGMapFunctions.GetGUIDFromEnum(clsGMapFunctions.eStandardWebTileMaps.BingSatelliteMapProvider) Then
			If BingAPIKey.Trim = "" Then Return "Zur Nutzung der Bing-Maps Karten ist die Angabe eines Bing-API-Keys erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie den Bing-API-Key in den Optionen an."
		ElseIf sProviderKey = clsGMapFunctions.GetGUIDFromEnum(clsGMapFunctions.eStandardWebTileMaps.HereMapProvider) Then
			If HereMapAppCode.Trim = "" Then Return "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
			If HereMapAppID.Trim = "" Then Return "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
		ElseIf sProviderKey = clsGMapFunctions.GetGUIDFromEnum(clsGMapFunctions.eStandardWebTileMaps.HereSatelliteMapProvider) Then
			If HereMapAppCode.Trim = "" Then Return "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
			If HereMapAppID.Trim = "" Then Return "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
		ElseIf sProviderKey = clsGMapFunctions.GetGUIDFromEnum(clsGMapFunctions.eStandardWebTileMaps.HereHybridMapProvider) Then
			If HereMapAppCode.Trim = "" Then Return "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
			If HereMapAppID.Trim = "" Then Return "Zur Nutzung der Here Karten ist die Angabe einer App-ID und eines App-Codes erforderlich." & vbNewLine & vbNewLine & "Bitte geben Sie die App-ID und den App-Code in den Optionen an."
		End If

		' The area test runs before the switch because ViewArea still reflects the current view.
		' If the provider's restricted area does not overlap it, the map zooms to the provider
		' extent at the end.
		If oMapProvider.Area Is Nothing = False Then
			If GMapControl.ViewArea.IntersectsWith(oMapProvider.Area.Value) = False Then bDoZoomToFullExtent = True
		End If

		' MapTilesOSMProvider always loads tiles from the server. Other providers use
		' ServerAndCache when online and CacheOnly when offline. Without a primary cache the mode
		' is left unchanged.
		If TypeOf (oMapProvider) Is MapTilesOSMProvider = True Then
			GMapControl.Manager.Mode = AccessMode.ServerOnly
		Else
			If GMapControl.Manager.PrimaryCache Is Nothing = False Then
				If _HasWebConnection = True Then
					GMapControl.Manager.Mode = AccessMode.ServerAndCache
				Else
					GMapControl.Manager.Mode = AccessMode.CacheOnly
				End If
			End If
		End If

		GMapControl.MapProvider = oMapProvider
		' The provider Id is persisted under "GMap_LastMapType". SelectMapType writes "0" to the
		' same key for no background.
		Registry.Save34uFormSetting(AppTitle, RegistryName, "GMap_LastMapType", oMapProvider.Id.ToString)
		iMaxZoom = GMapMaps.GetMapProviderMaxZoom(oMapProvider.Id.ToString)
		iMinZoom = GMapMaps.GetMapProviderMinZoom(oMapProvider.Id.ToString)

		' The zoom is clamped before the limits are assigned. At zoom 19 with a provider maximum
		' of 17, the zoom is set to 17 first and MaxZoom to 17 afterwards. The minimum is handled
		' the same way.
		If GMapControl.Zoom > iMaxZoom Then GMapControl.Zoom = CDbl(iMaxZoom)
		GMapControl.MaxZoom = iMaxZoom

		If GMapControl.Zoom < iMinZoom Then GMapControl.Zoom = CDbl(iMinZoom)
		GMapControl.MinZoom = iMinZoom

		For index As Integer = 0 To WMSServices.Count - 1
			WMSServices.Item(index).ClearImage()
		Next

		' The zoom to the provider extent runs only after the provider and its zoom limits are in
		' place.
		If bDoZoomToFullExtent = True Then ZoomToProviderExtent()
		RefreshStatusBar()
		RefreshButtons()
		UpdateMapProviderKey()
		Return ""
	End Function


	''' <summary>
	''' Toggles one WMS overlay by the service key stored in the item's Tag, after switching the
	''' tool to pan.
	''' </summary>
	Private Sub SelectOverlay(sender As Object, e As EventArgs)
		If TypeOf (sender) Is ToolStripMenuItem = False Then Exit Sub
		Dim oMenuItem = CType(sender, ToolStripMenuItem)
		cmdPan.PerformClick()

		IsOverlayVisible(oMenuItem.Tag.ToString) = Not IsOverlayVisible(oMenuItem.Tag.ToString)

	End Sub
	''' <summary>
	''' Dispatches on the item's Tag. "Zurücksetzen" re-runs InitMap(True) and returns. "Kein
	''' Hintergrund" stores "0" and hides the background. Any other tag is treated as the
	''' GMapProvider set by InsertMaps.
	''' </summary>
	Private Sub SelectMapType(sender As Object, e As EventArgs)
		If TypeOf (sender) Is ToolStripMenuItem = False Then Exit Sub
		Dim oMenuItem = CType(sender, ToolStripMenuItem)

		Select Case oMenuItem.Tag.ToString
			Case "Zurücksetzen"
				InitMap(True)
				Exit Sub
			Case "Kein Hintergrund"
				cmdPan.PerformClick()
				Registry.Save34uFormSetting(AppTitle, RegistryName, "GMap_LastMapType", "0")
				NoBackgroundMap = True
				RefreshStatusBar()
				RefreshButtons()
			Case Else

				cmdPan.PerformClick()
				Dim oMapProvider As GMapProvider = CType(oMenuItem.Tag, GMapProvider)
				NoBackgroundMap = False
				Dim sError As String

				sError = SetMapProvider(oMapProvider)
				' On a credential message the user sees a warning, and the map falls back to no
				' background instead of keeping a half-configured provider.
				If sError.Trim <> "" Then
					MessageBox.Show(sError, _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
					NoBackgroundMap = True
					RefreshStatusBar()
					RefreshButtons()
				End If

		End Select


	End Sub

#End Region

#Region "Events"

	''' <summary>
	''' The geographic point is computed before MouseClicked is raised. Further handling happens
	''' only if bCancel is still False afterwards, and only for the left button, according to the
	''' active _MapFunction.
	''' </summary>
	Private Sub GMapControl_MouseClick(ByVal sender As Object, e As MouseEventArgs) Handles GMapControl.MouseClick

		Dim oPoint As PointLatLng = GMapControl.FromLocalToLatLng(e.X, e.Y)

		Dim bCancel = False

		RaiseEvent MouseClicked(e.Button, bCancel)
		If bCancel = True Then Exit Sub
		Select Case e.Button
			Case MouseButtons.Left

				Select Case _MapFunction
					Case eMapFunction.SelectItems
						DoSelectItems(oPoint, New GMap.NET.GPoint(e.X, e.Y))
					Case eMapFunction.Pan
						' Pan and both zoom tools do nothing while _LastItemTag is set.
						If _LastItemTag Is Nothing = False Then Exit Sub
						GMapControl.Position = oPoint
					Case eMapFunction.ZoomIn
						If _LastItemTag Is Nothing = False Then Exit Sub
						GMapControl.Position = oPoint
						' Zooming recentres on the clicked point and steps one level, for example
						' from 12 to 13.
						GMapControl.Zoom += 1
					Case eMapFunction.ZoomOut
						If _LastItemTag Is Nothing = False Then Exit Sub
						GMapControl.Position = oPoint
						GMapControl.Zoom -= 1
				End Select

		End Select

	End Sub

#End Region

#Region "Identify-Funktionen"
	''' <summary>
	''' For each WMS service whose overlay is visible, in ID sort order, asks for feature info at
	''' the clicked pixel. A DataTable result yields one item per row, and any other non-null result
	''' yields one item holding its text. ItemsIdentify is raised even when the list is empty.
	''' </summary>
	Private Sub DoIdentifyItemsWMS(oPointLocal As GPoint)
		Dim lData As New List(Of udtIdentifyItem)
		Dim oIdentifyItem As udtIdentifyItem

		Dim lKeys = WMSServices.GetWMSServiceKeysSortedByIDSort
		Dim oWMSService As clsWMSService
		Dim sText As String = ""
		Dim oData As Object
		Dim iX As Integer = CInt(oPointLocal.X)
		Dim iY As Integer = CInt(oPointLocal.Y)

		For Each sKey In lKeys
			If IsOverlayVisible(sKey) = False Then
				Continue For
			End If
			oWMSService = WMSServices.GetWMSServiceByKey(sKey)

			oData = oWMSService.GetFeatureInfoData(iX, iY)
			' A service that returns Nothing adds no entry.
			If oData Is Nothing = True Then Continue For
			If TypeOf (oData) Is DataTable Then
				Dim oDT = CType(oData, DataTable)
				For Each oRow As DataRow In oDT.Rows
					oIdentifyItem = New udtIdentifyItem
					oIdentifyItem.LayerKey = sKey
					oIdentifyItem.Item = oRow
					oIdentifyItem.GUID = ""
					oIdentifyItem.Caption = oWMSService.Layer
					oIdentifyItem.Type = "GetFeatureInfoItem"
					lData.Add(oIdentifyItem)


				Next
			Else
				oIdentifyItem = New udtIdentifyItem
				oIdentifyItem.LayerKey = sKey
				oIdentifyItem.Item = oData.ToString
				oIdentifyItem.GUID = ""
				oIdentifyItem.Caption = oWMSService.Layer
				oIdentifyItem.Type = "GetFeatureInfoItem"
				lData.Add(oIdentifyItem)
			End If

		Next


		RaiseEvent ItemsIdentify(lData)
	End Sub

	''' <summary>
	''' Collects polygons, polygon holes, routes and markers from every overlay that is hit either
	''' at the end point or by the rectangle spanned by the start and end points. An object counts
	''' if either test succeeds. ItemsIdentify receives the list even when it is empty.
	''' </summary>
	Private Sub DoIdentifyItems(oGeoPointStart As PointLatLng, oGeoPointEnde As PointLatLng, oPointLocal As GPoint)
		Dim lData As New List(Of udtIdentifyItem)
		Dim oIdentifyItem As udtIdentifyItem
		Dim oItem As GMapPolygon
		Dim oItemHole As GMapPolygonHole
		Dim oGeoPointList As New List(Of Coordinate)
		Dim oPolygonSearch As Polygon
		Dim oPolygonGMap As Polygon
		Dim oLineString As LineString
		Dim bFound As Boolean = False
		' A start of exactly (0, 0) is treated as unset, for a plain click without a drag. The
		' search rectangle then collapses onto the end point.
		If oGeoPointStart.Lat = 0 AndAlso oGeoPointStart.Lng = 0 Then oGeoPointStart = oGeoPointEnde

		' The ring is closed by repeating the first coordinate, five points in all. X is longitude
		' and Y is latitude, the axis order NetTopologySuite expects.
		oGeoPointList.Add(New Coordinate(oGeoPointStart.Lng, oGeoPointStart.Lat))
		oGeoPointList.Add(New Coordinate(oGeoPointStart.Lng, oGeoPointEnde.Lat))
		oGeoPointList.Add(New Coordinate(oGeoPointEnde.Lng, oGeoPointEnde.Lat))
		oGeoPointList.Add(New Coordinate(oGeoPointEnde.Lng, oGeoPointStart.Lat))
		oGeoPointList.Add(New Coordinate(oGeoPointStart.Lng, oGeoPointStart.Lat))
		oPolygonSearch = Factory.CreatePolygon(oGeoPointList.ToArray)
		' The local point is shifted by the render offset so it matches the marker and route
		' positions used in the pixel tests below.
		oPointLocal.OffsetNegative(GMapControl.RenderOffset)

		For Each oOverlayMap In Overlays
			For Each oPolygonObj As Object In oOverlayMap.Overlay.Polygons

				If TypeOf (oPolygonObj) Is GMapPolygon = True Then
					bFound = False
					oItem = CType(oPolygonObj, GMapPolygon)

					' The cheap point-in-polygon test at the end point runs first. The geometry
					' conversion and intersection with the rectangle run only if it misses.
					If bFound = False Then
						If oItem.IsInside(oGeoPointEnde) = True Then bFound = True
					End If

					If bFound = False Then
						If oPolygonSearch Is Nothing = False Then
							' If the conversion does not yield a Polygon, TryCast gives Nothing
							' and only the point test decides.
							oPolygonGMap = TryCast(Func.GMapObjectToGeometry(oItem), Polygon)

							If oPolygonGMap Is Nothing = False Then
								If oPolygonGMap.Intersects(oPolygonSearch) Then
									bFound = True
								End If
							End If
						End If
					End If

					If bFound = True Then
						oIdentifyItem = New udtIdentifyItem
						oIdentifyItem.LayerKey = oOverlayMap.LayerKey
						oIdentifyItem.Item = oPolygonObj
						oIdentifyItem.GUID = ""
						oIdentifyItem.Caption = oItem.Name
						oIdentifyItem.Type = "GMapPolygon"
						If oItem.Tag Is Nothing = False Then
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oItem.Tag.ToString) = True Then
								oIdentifyItem.GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oItem.Tag.ToString)
							End If
						End If
						lData.Add(oIdentifyItem)
						' A matched GMapPolygon skips the rest of the loop body, so it is not
						' tested again as a GMapPolygonHole.
						Continue For
					End If
				End If

				' Holes go through the same point-then-rectangle sequence, with their own type
				' string.
				If TypeOf (oPolygonObj) Is GMapPolygonHole = True Then
					bFound = False
					oItemHole = CType(oPolygonObj, GMapPolygonHole)
					If bFound = False Then
						If oItemHole.IsInside(oGeoPointEnde) = True Then bFound = True
					End If

					If bFound = False Then
						If oPolygonSearch Is Nothing = False Then
							oPolygonGMap = TryCast(Func.GMapObjectToGeometry(oItemHole), Polygon)

							If oPolygonGMap Is Nothing = False Then
								If oPolygonGMap.Intersects(oPolygonSearch) Then
									bFound = True
								End If
							End If
						End If
					End If

					If bFound = True Then
						oIdentifyItem = New udtIdentifyItem
						oIdentifyItem.LayerKey = oOverlayMap.LayerKey
						oIdentifyItem.Item = oPolygonObj
						oIdentifyItem.GUID = ""
						oIdentifyItem.Caption = oItemHole.Name
						oIdentifyItem.Type = "GMapPolygonHole"
						If oItemHole.Tag Is Nothing = False Then
							If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oItemHole.Tag.ToString) = True Then
								oIdentifyItem.GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oItemHole.Tag.ToString)
							End If
						End If
						lData.Add(oIdentifyItem)
					Else

					End If
				Else

				End If

			Next

			' A route matches if it lies within a 20-pixel-wide pen stroke around the clicked
			' pixel, or if its LineString crosses the search rectangle. The pen is disposed after
			' each test.
			For Each oRoute As GMapRoute In oOverlayMap.Overlay.Routes

				bFound = False


				If bFound = False Then
					Using oPen As New Pen(Color.Red, 20)
						If oRoute.IsInside(CInt(oPointLocal.X), CInt(oPointLocal.Y), oPen) = True Then bFound = True
					End Using
				End If

				If bFound = False Then
					If oPolygonSearch Is Nothing = False Then
						oLineString = TryCast(Func.GMapObjectToGeometry(oRoute), LineString)

						If oLineString Is Nothing = False Then
							If oLineString.Intersects(oPolygonSearch) Then
								bFound = True
							End If
						End If
					End If
				End If

				If bFound = True Then
					oIdentifyItem = New udtIdentifyItem
					oIdentifyItem.LayerKey = oOverlayMap.LayerKey
					oIdentifyItem.Item = oRoute
					oIdentifyItem.GUID = ""
					oIdentifyItem.Caption = oRoute.Name
					oIdentifyItem.Type = "GMapRoute"
					If oRoute.Tag Is Nothing = False Then
						If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oRoute.Tag.ToString) = True Then
							oIdentifyItem.GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRoute.Tag.ToString)
						End If
					End If
					lData.Add(oIdentifyItem)
				Else

				End If

			Next

			For Each oMarker As GMapMarker In oOverlayMap.Overlay.Markers

				bFound = False

				If bFound = False Then
					' Markers match inside a pixel box of ±20 around the click, with strict
					' bounds: a click at X 100 catches marker X values from 81 to 119, and Y works
					' the same way.
					If (oMarker.LocalPosition.X > oPointLocal.X - 20 AndAlso oMarker.LocalPosition.X < oPointLocal.X + 20) AndAlso (oMarker.LocalPosition.Y > oPointLocal.Y - 20 AndAlso oMarker.LocalPosition.Y < oPointLocal.Y + 20) Then bFound = True
				End If

				If bFound = False Then
					If oPolygonSearch Is Nothing = False Then
						' Failing that, the marker matches when its position lies inside or on the
						' search rectangle.
						If oPolygonSearch.Intersects(Factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(oMarker.Position.Lng, oMarker.Position.Lat))) = True Then bFound = True
					End If
				End If

				If bFound = True Then
					oIdentifyItem = New udtIdentifyItem
					oIdentifyItem.LayerKey = oOverlayMap.LayerKey
					oIdentifyItem.Item = oMarker
					oIdentifyItem.GUID = ""
					oIdentifyItem.Caption = oMarker.ToolTipText
					oIdentifyItem.Type = "GMapMarker"
					If oMarker.Tag Is Nothing = False Then
						If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oMarker.Tag.ToString) = True Then
							oIdentifyItem.GUID = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oMarker.Tag.ToString)
						End If
					End If
					lData.Add(oIdentifyItem)
				Else

				End If

			Next

		Next

		RaiseEvent ItemsIdentify(lData)
	End Sub


#End Region

End Class
