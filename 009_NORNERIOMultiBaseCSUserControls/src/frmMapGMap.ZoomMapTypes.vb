' Handles the map form's find-spot marker, its zooming, the overview-map icon, the federal-state
' choice and the ribbon drop-down menus for map types, overlays and states. ZoomToPoint and
' ZoomToFindSpot share one zoom rule: they use the last zoom step saved in the registry when the
' application's map settings allow it, otherwise cPointZoom. ZoomToRect falls back to ZoomToPoint
' when an extent has no area. The Insert… methods find their ribbon buttons by the tag constants
' below and attach freshly built menus to them. The menus' Opening handlers then sync each item's
' Visible and Checked state with the current map provider, or with the form's string-indexed
' default property, just before display. MapType_Select switches the provider, the tile access
' mode and the zoom limits, and stores the choice in the registry.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Math

Imports NORNERIO.Standard
Imports NORNERIO.Standard.KryptonEx
Imports System.Runtime.InteropServices
Imports NetTopologySuite.Geometries
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Types
Imports DotSpatial
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports ComponentFactory.Krypton.Toolkit
Imports GMap.Net.CacheProviders
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
' set aside: repeat of an import above: Imports GMap.Net.MapProviders
Imports NORNERIO.Standard.GIS
Imports ComponentFactory.Krypton.Ribbon

Partial Public Class frmMapGMap
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm



    ''' <summary>
    ''' Tag values passed to GetRibbonGroupButtonFromTag to find the ribbon buttons that receive the
    ''' map-type, state and overlay menus.
    ''' </summary>
    Private Const cCMenu_MenuKartentypen As Integer = 1501
    Private Const cCMenu_MenuBundeslaender As Integer = 1502
    Private Const cCMenu_MenuOverlays As Integer = 1504

#Region "Helper-Parts"

#End Region


#Region "Events"

    ''' <summary>
    ''' Rebuilds the find-spot overlay from scratch, so it holds at most one marker. GMap points
    ''' take latitude first, so _Fundpunkt.Y goes before X. If _MarkerType is none of the three
    ''' handled values, the overlay stays empty. RefreshButtons runs in every case, even when there
    ''' is no point.
    ''' </summary>
    Private Sub SetFundpunkt()

        OL_FindSpots.Markers.Clear()

        If _Fundpunkt Is Nothing = False Then

            Dim mType As GMapMarker

            Select Case _MarkerType

                Case clsMap.eGMapMarkerTypes.Cross
                    mType = New GMap.NET.WindowsForms.Markers.GMarkerCross(New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X))
                    mType.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver
                    mType.ToolTipText = _PlaceName
                    OL_FindSpots.Markers.Add(mType)

                Case clsMap.eGMapMarkerTypes.GoogleGreen
                    mType = New Gmap.NET.WindowsForms.Markers.GMarkerGoogle(New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X), GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green)
                    mType.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver
                    mType.ToolTipText = _PlaceName
                    OL_FindSpots.Markers.Add(mType)


                Case clsMap.eGMapMarkerTypes.GoogleRed
                    mType = New Gmap.NET.WindowsForms.Markers.GMarkerGoogle(New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X), GMap.NET.WindowsForms.Markers.GMarkerGoogleType.red)
                    mType.ToolTipMode = GMap.NET.WindowsForms.MarkerTooltipMode.OnMouseOver
                    mType.ToolTipText = _PlaceName
                    OL_FindSpots.Markers.Add(mType)

            End Select

        End If

        RefreshButtons()


    End Sub

    ''' <summary>
    ''' Copies the stored _DialogResult onto the form and detaches Map_Drag from both the drag and
    ''' the zoom events, which share that one handler. It then saves the form's window state under
    ''' cRegistryName.
    ''' </summary>
    Private Sub frmMapGMap_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.DialogResult = _DialogResult

        RemoveHandler Me.GMapControl.OnMapDrag, AddressOf Map_Drag
        RemoveHandler Me.GMapControl.OnMapZoomChanged, AddressOf Map_Drag


        Me._App.NetObjects.Controls.SaveFormStatus(Me, Me._App.Version.AppTitle, cRegistryName)

    End Sub

    ''' <summary>
    ''' Disposes the SQL cache, then the map control, then the base form. Any exception is
    ''' swallowed, and it also skips the steps that come after it.
    ''' </summary>
    Public Overloads Sub Dispose()

        Try

            If _SQLCache IsNot Nothing Then
                _SQLCache.Dispose()
            End If
            _SQLCache = Nothing

            If Me.GMapControl IsNot Nothing Then
                Me.GMapControl.Dispose()
            End If

            MyBase.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Grows Extent in place so it also covers the geometry's envelope. For example, an extent with
    ''' X from 0 to 10 and an envelope with X from 5 to 15 ends with MaxX = 15 and MinX still 0.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal Geometry As Geometry)

        If Geometry.Envelope.EnvelopeInternal.MinX < Extent.MinX Then Extent.MinX = Geometry.Envelope.EnvelopeInternal.MinX
        If Geometry.Envelope.EnvelopeInternal.MinY < Extent.MinY Then Extent.MinY = Geometry.Envelope.EnvelopeInternal.MinY
        If Geometry.Envelope.EnvelopeInternal.MaxX > Extent.MaxX Then Extent.MaxX = Geometry.Envelope.EnvelopeInternal.MaxX
        If Geometry.Envelope.EnvelopeInternal.MaxY > Extent.MaxY Then Extent.MaxY = Geometry.Envelope.EnvelopeInternal.MaxY

    End Sub

    ''' <summary>
    ''' Point form of the extent growth. Min and max are tested separately, so an extent seeded with
    ''' MinX &gt; MaxX is pulled in on both sides by its first point. For example, with MinX = 100
    ''' and MaxX = -100, x = 7 sets both to 7.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Extent, ByVal x As Double, ByVal y As Double)

        If x < Extent.MinX Then Extent.MinX = x
        If y < Extent.MinY Then Extent.MinY = y
        If x > Extent.MaxX Then Extent.MaxX = x
        If y > Extent.MaxY Then Extent.MaxY = y

    End Sub

    ''' <summary>
    ''' X is longitude and Y is latitude. If no zoom step has been saved yet, the registry read
    ''' falls back to cPointZoom.
    ''' </summary>
    Private Sub ZoomToPoint(ByVal X As Double, ByVal Y As Double)
        Dim Z As Integer

        If Me.Application.Map.IsSaveZoomStep Then
            Z = _App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
        Else
            Z = cPointZoom
        End If

        ' Position and Zoom are changed between SuspendLayout and ResumeLayout. Zoom is assigned
        ' only when it differs from the current value.
        Me.GMapControl.SuspendLayout()

        Me.GMapControl.Position = New GMap.NET.PointLatLng(Y, X)
        If Me.GMapControl.Zoom <> Z Then Me.GMapControl.Zoom = Z

        Me.GMapControl.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Does nothing when Geom_ZoomExtent_All returns Nothing.
    ''' </summary>
    Private Sub ZoomToAll()
        Dim All As Extent = Geom_ZoomExtent_All

        If All Is Nothing = False Then
            ZoomToRect(All)
        End If
    End Sub

    ''' <summary>
    ''' A zero width or height, such as a single point or points on one line of latitude or
    ''' longitude, cannot be fitted as a rectangle, so the map centres on the max corner instead.
    ''' For example, X 8..8 and Y 49..50 zooms to the point (8, 50).
    ''' </summary>
    Private Sub ZoomToRect(ByVal Extent As Extent)

        If Extent.Width = 0 Or Extent.Height = 0 Then
            ZoomToPoint(Extent.MaxX, Extent.MaxY)
        Else

            ' RectLatLng takes the top-left corner (lat = MaxY, lng = MinX) and then the width in
            ' longitude and the height in latitude. For example, X 7..9 and Y 48..50 gives
            ' RectLatLng(50, 7, 2, 2).
            Dim ZoomRect As New GMap.NET.RectLatLng(Extent.MaxY, Extent.MinX, Extent.MaxX - Extent.MinX, Extent.MaxY - Extent.MinY)

            Me.GMapControl.SetZoomToFitRect(ZoomRect)
            Me.GMapControl.SetZoomToFitRect(ZoomRect)

            ' Lets pending window messages run before the tiles are reloaded for the new view.
            System.Windows.Forms.Application.DoEvents()
            Me.GMapControl.ReloadMap()

            RefreshButtons()

        End If

    End Sub

    ''' <summary>
    ''' Places the overview map's region icon at the main map's centre. It prefers the matching TK25
    ''' sheet found in WGS coordinates and otherwise marks the bare point.
    ''' </summary>
    Private Sub UpdateOverViewMapIcon()
        Dim pt As NetTopologySuite.Geometries.Point
        Dim tk25Item As clsRasterItem

        pt = Me._App.NetObjects.CreatePoint(Me.GMapControl.Position.Lng, Me.GMapControl.Position.Lat)

        ' Skipped only when both coordinates are 0, that is, when the centre sits exactly at
        ' longitude 0, latitude 0.
        If pt.X <> 0 Or pt.Y <> 0 Then
            tk25Item = _App.NetObjects.GISFunctions.GetTK25Item(pt.X, pt.Y, cProj4WGS)

            If tk25Item Is Nothing = False Then
                Me.OverViewMap.SetMapRegionIcon(tk25Item)
            Else
                Me.OverViewMap.SetMapRegionIcon(pt, cProj4WGS)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same zoom rule as ZoomToPoint. Without a find spot, the overlay is only cleared and
    ''' the view is not moved.
    ''' </summary>
    Private Sub ZoomToFindSpot()
        Dim Z As Integer

        If Me.Application.Map.IsSaveZoomStep Then
            Z = _App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", cPointZoom)
        Else
            Z = cPointZoom
        End If

        If Me._Fundpunkt Is Nothing = False Then

            ' Exactly one marker means one is already set, so the view only moves. With any other
            ' count, including 0 when SetFundpunkt had an unhandled marker type, the overlay is
            ' rebuilt with a green marker titled "Fundpunkt".
            If Me.OL_FindSpots.Markers.Count = 1 Then

                Me.GMapControl.SuspendLayout()

                Me.GMapControl.Position = New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                If Me.GMapControl.Zoom <> Z Then Me.GMapControl.Zoom = Z

                Me.GMapControl.ResumeLayout()
            Else

                OL_FindSpots.Markers.Clear()

                Dim Mark As GMarkerGoogle

                Mark = New GMarkerGoogle(New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X), GMap.NET.WindowsForms.Markers.GMarkerGoogleType.green)
                Mark.ToolTipMode = MarkerTooltipMode.OnMouseOver
                Mark.ToolTipText = "Fundpunkt"
                OL_FindSpots.Markers.Add(Mark)

                Me.GMapControl.SuspendLayout()

                Me.GMapControl.Position = New GMap.NET.PointLatLng(_Fundpunkt.Y, _Fundpunkt.X)
                If Me.GMapControl.Zoom <> Z Then Me.GMapControl.Zoom = Z

                Me.GMapControl.ResumeLayout()

            End If


        Else

            OL_FindSpots.Markers.Clear()

        End If

    End Sub

    ''' <summary>
    ''' Creates _Bundesland on first use. Later calls change the existing object, so the instance
    ''' already passed to OverViewMap stays the same. After the overview map is refreshed,
    ''' SetNewMapModus is run again with the current _MapModus.
    ''' </summary>
    Private Sub SetNewBundesland(ByVal Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)

        If _Bundesland Is Nothing Then
            _Bundesland = New clsBundesland(Bundesland)
        Else
            _Bundesland.Bundesland = Bundesland
        End If

        Me.OverViewMap.User_Bundesland = _Bundesland
        Me.OverViewMap.RefreshMap(False)

        SetNewMapModus(_MapModus)

    End Sub

    ''' <summary>
    ''' The field is reset first, so it stays Nothing when no ribbon button carries the tag. Because
    ''' the Opening handler is bound with Handles, assigning a new strip to the field attaches that
    ''' handler to it. Each map item invokes MapType_Select, and the app's excluded maps are passed
    ''' to the builder.
    ''' </summary>
    Private Sub InsertMaps()

        Dim ButtonRibbon As KryptonRibbonGroupButton = Nothing

        _ContextMenuKartentypen = Nothing

        ButtonRibbon = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuKartentypen)

        If ButtonRibbon Is Nothing = False Then

            Me._ContextMenuKartentypen = New ContextMenuStrip

            Me._App.NetObjects.Functions.AddGMapMapsToContextMenuStrip(Me.Application, _ContextMenuKartentypen, Me._App.ExcludeGMapMaps, AddressOf MapType_Select)

            '-------------------------------------------------------------------------------------------------------
            ButtonRibbon.ContextMenuStrip = Me._ContextMenuKartentypen
            '-------------------------------------------------------------------------------------------------------

        End If

    End Sub

    ''' <summary>
    ''' Same build pattern as InsertMaps. Each overlay item invokes Overlay_Select, and the new
    ''' strip gets _ContextMenuOverlays_Opening through its Handles binding.
    ''' </summary>
    Private Sub InsertOverlayMaps()

        Dim ButtonRibbon As KryptonRibbonGroupButton = Nothing

        Me._ContextMenuOverlays = Nothing

        ButtonRibbon = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuOverlays)

        If ButtonRibbon Is Nothing = False Then

            Me._ContextMenuOverlays = New ContextMenuStrip

            Me._App.NetObjects.Functions.AddGMapOverlaysToContextMenuStrip(Me.Application, Me._ContextMenuOverlays, AddressOf Overlay_Select)

            '-------------------------------------------------------------------------------------------------------
            ButtonRibbon.ContextMenuStrip = Me._ContextMenuOverlays
            '-------------------------------------------------------------------------------------------------------

        End If

    End Sub

    ''' <summary>
    ''' An overlay item's Tag holds the key of a Boolean entry in the form's default indexed
    ''' property. A click flips that entry. Senders that are not menu items are ignored.
    ''' </summary>
    Private Sub Overlay_Select(ByVal sender As Object, ByVal e As EventArgs)

        If TypeOf (sender) Is ToolStripMenuItem Then

            Dim Item As ToolStripMenuItem = sender

            Me(Item.Tag.ToString) = Not Me(Item.Tag.ToString)

        End If

    End Sub

    ''' <summary>
    ''' The provider comes from the late-bound Tag of the clicked item. The method sets the tile
    ''' access mode, applies the provider, clamps the zoom to the provider's range, clears the WMS
    ''' images and saves the provider Id as GMap_LastMapType.
    ''' </summary>
    Private Sub MapType_Select(ByVal sender As Object, ByVal e As EventArgs)

        Dim MapProvider As GMapProvider

        Dim Zoom_max As Integer = 0
        Dim Zoom_min As Integer = 0

        MapProvider = sender.Tag

        ' The OSM tiles provider always loads from the server. Any other provider uses the cache
        ' together with the server, or the cache alone when offline, but only if a primary cache
        ' exists. Otherwise the mode stays unchanged.
        If TypeOf (MapProvider) Is GMap.Net.MapProviders.MapTilesOSMProvider Then
            Me.GMapControl.Manager.Mode = AccessMode.ServerOnly
        Else
            If Me.GMapControl.Manager.PrimaryCache IsNot Nothing Then
                If _HasWebConnection Then
                    Me.GMapControl.Manager.Mode = AccessMode.ServerAndCache
                Else
                    Me.GMapControl.Manager.Mode = AccessMode.CacheOnly
                End If
            End If
        End If

        Me.GMapControl.MapProvider = MapProvider

        Zoom_max = GMapMaps.GetMapProviderMaxZoom(MapProvider.Id.ToString)
        Zoom_min = GMapMaps.GetMapProviderMinZoom(MapProvider.Id.ToString)

        ' The current zoom is clamped before each limit is set. For example, at zoom 19 with a
        ' provider maximum of 17, Zoom becomes 17 and then MaxZoom becomes 17.
        If Me.GMapControl.Zoom > Zoom_max Then Me.GMapControl.Zoom = Zoom_max
        Me.GMapControl.MaxZoom = Zoom_max
        If Me.GMapControl.Zoom < Zoom_min Then Me.GMapControl.Zoom = Zoom_min
        Me.GMapControl.MinZoom = Zoom_min


        For i As Integer = 0 To Me.WMSServices.Count - 1
            Me.WMSServices(i).ClearImage()
        Next

        _App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", MapProvider.Id.ToString)

        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Only second-level items are synced. Items without a Tag keep their state, and tagged ones
    ''' are shown and checked from the form's indexed Boolean for that tag.
    ''' </summary>
    Private Sub _ContextMenuOverlays_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuOverlays.Opening

        For Each Item As ToolStripMenuItem In CType(sender, ContextMenuStrip).Items

            For Each x As ToolStripMenuItem In Item.DropDownItems


                If x.Tag Is Nothing Then
                    Continue For
                Else

                    x.Visible = True

                    x.Checked = Me(x.Tag.ToString)

                End If

            Next

        Next

    End Sub

    ''' <summary>
    ''' A top-level item without a Tag is a group whose sub-items carry providers. A top-level item
    ''' with a Tag is itself a provider.
    ''' </summary>
    Private Sub _ContextMenuKartentypen_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuKartentypen.Opening

        If TypeOf (sender) Is ContextMenuStrip Then

            For Each Item As ToolStripMenuItem In CType(sender, ContextMenuStrip).Items

                If Item.Tag Is Nothing Then

                    Dim MapProvider As GMapProvider

                    For Each x As ToolStripMenuItem In Item.DropDownItems

                        MapProvider = CType(x.Tag, GMapProvider)

                        x.Visible = True
                        ' An item is hidden when its provider Id, formatted by FormatGUID_Std, is
                        ' in ExcludeGMapMaps. It is checked when that Id matches the map's current
                        ' provider.
                        If _App.ExcludeGMapMaps.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(MapProvider.Id.ToString())) = True Then x.Visible = False

                        If MapProvider.Id = Me.GMapControl.MapProvider.Id Then
                            x.Checked = True
                        Else
                            x.Checked = False
                        End If

                    Next

                Else

                    Dim MapProvider As GMapProvider

                    MapProvider = CType(Item.Tag, GMapProvider)

                    Item.Visible = True
                    If _App.ExcludeGMapMaps.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(MapProvider.Id.ToString())) = True Then Item.Visible = False

                    If MapProvider.Id = Me.GMapControl.MapProvider.Id Then
                        Item.Checked = True
                    Else
                        Item.Checked = False
                    End If

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds the state menu: a "Deutschland" entry, a separator, then sixteen state entries. Each
    ''' entry takes its name from the enum's ToString and its identifier from the enum value, and
    ''' all of them invoke Menu_Clicked.
    ''' </summary>
    Private Sub InsertBundeslaender()

        Dim CC As New Components.clsControls
        Dim ButtonRibbon As KryptonRibbonGroupButton = Nothing

        ' Reset first, so the field stays Nothing when no ribbon button carries the state tag.
        Me._ContextMenuBundeslandauswahl = Nothing

        ButtonRibbon = _Ribbon.GetRibbonGroupButtonFromTag(Me.KryptonRibbon, cCMenu_MenuBundeslaender)

        If ButtonRibbon Is Nothing = False Then

            _ContextMenuBundeslandauswahl = New ContextMenuStrip


            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Deutschland.ToString, "Deutschland", clsEnums.eMenuConstants.cMenu_Bundesland_Deutschland, , , , AddressOf Menu_Clicked)

            CC.AddToolStripSeparator(Me._ContextMenuBundeslandauswahl)

            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg.ToString, "Baden-Württemberg", clsEnums.eMenuConstants.cMenu_Bundesland_Baden_Wuerttemberg, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Bayern.ToString, "Bayern", clsEnums.eMenuConstants.cMenu_Bundesland_Bayern, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Berlin.ToString, "Berlin", clsEnums.eMenuConstants.cMenu_Bundesland_Berlin, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg.ToString, "Brandenburg", clsEnums.eMenuConstants.cMenu_Bundesland_Brandenburg, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Bremen.ToString, "Bremen", clsEnums.eMenuConstants.cMenu_Bundesland_Bremen, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg.ToString, "Hamburg", clsEnums.eMenuConstants.cMenu_Bundesland_Hamburg, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Hessen.ToString, "Hessen", clsEnums.eMenuConstants.cMenu_Bundesland_Hessen, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern.ToString, "Mecklenburg-Vorpommern", clsEnums.eMenuConstants.cMenu_Bundesland_Mecklenburg_Vorpommern, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen.ToString, "Niedersachsen", clsEnums.eMenuConstants.cMenu_Bundesland_Niedersachsen, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen.ToString, "Nordrhein-Westfalen", clsEnums.eMenuConstants.cMenu_Bundesland_Nordrhein_Westfalen, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz.ToString, "Rheinland-Pfalz", clsEnums.eMenuConstants.cMenu_Bundesland_Rheinland_Pfalz, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Saarland.ToString, "Saarland", clsEnums.eMenuConstants.cMenu_Bundesland_Saarland, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen.ToString, "Sachsen", clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt.ToString, "Sachsen-Anhalt", clsEnums.eMenuConstants.cMenu_Bundesland_Sachsen_Anhalt, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein.ToString, "Schleswig-Holstein", clsEnums.eMenuConstants.cMenu_Bundesland_Schleswig_Holstein, , , , AddressOf Menu_Clicked)
            CC.AddToolStripMenuItem(Me._ContextMenuBundeslandauswahl, clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen.ToString, "Thüringen", clsEnums.eMenuConstants.cMenu_Bundesland_Thueringen, , , , AddressOf Menu_Clicked)

            '-------------------------------------------------------------------------------------------------------
            ButtonRibbon.ContextMenuStrip = Me._ContextMenuBundeslandauswahl
            '-------------------------------------------------------------------------------------------------------

        End If


    End Sub


#End Region

End Class
