' Runs the one-time setup of the GMap.NET map form when it is first shown, and also handles the
' user drawing tools and the status bar. The Shown handler first picks the tile access mode from
' the cache settings and the web check. It then applies the map options, restores the last map
' provider and toggle states from the registry, and zooms according to the control mode.
' GetGMapProvider looks up the saved provider in _ValidMaps, so that list must be filled first.
' The paint handler draws the shape in progress from _MapFunction, _User_Drawing and the other
' _User_ fields, and RefreshStatus reads the final access mode to set the status icons.
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms.Markers
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Ressourcen16
Imports System.Drawing.Drawing2D

Partial Public Class frmMapGMap
    Inherits System.Windows.Forms.Form

#Region "Member & Properties"

#Region "User Objects"
#End Region

#End Region

#Region "Enums"

#End Region

#Region "Eigene Ereignisse"

    ''' <summary> Das erste Mal wurde die komplette Karte geladen</summary>
    Public Delegate Sub LoadedFirstMapEventHandler()

    Public Delegate Sub ApplyCoordinatesEventHandler()
    Public Delegate Sub ApplyGeometriesEventHandler()

#End Region

#Region "Ereignisse"

    Private Sub frmMapGMap_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim R As New clsRessources
        Dim DBRef As String = ""

        SearchPlaces.Application = _App

        Me.SuspendLayout()

        ' In Digitalisierung mode the form starts in the overview map; the selection further down
        ' only changes the view for Fundpunktanzeige, so this choice stays.
        If _MapControlModus = clsMap.eMapControlModus.Digitalisierung Then
            SetNewMapModus(clsMap.eMapModus.OverviewMap)
        End If

        ' Runs before the provider lookup further down, which searches _ValidMaps for the saved
        ' provider GUID.
        InsertValidMaps()
        ClearUserObjects()

        Me.Visible = True
        cmdEditData.Visible = False
        ' ServerOnly is only a starting value; the cache block below sets the final mode.
        GMapControl.Manager.Mode = AccessMode.ServerOnly

        ' Prüfen der Verbindung mit Internet
        If _Optionen.LocalizationSettings.IsNoCheckWebConnection() Then
            ' When the check is switched off a connection is assumed, so an existing cache is used
            ' as ServerAndCache rather than CacheOnly.
            _HasWebConnection = True
        Else
            _HasWebConnection = NORNERIO.Standard.Components.clsGlobalFunctions.CheckWebConnection()
        End If

        ' Cache-Einstellungen
        If Application.Map.GMap_IsCacheUsed Then
            ' globalen MS-SQL PURECache setzen.
            GMapControl.Manager.SecondaryCache = _App.Map.GMap_Cache
            ' The folder cache is set up only when a folder is configured and the global SQL cache
            ' just assigned is Nothing; when a global cache exists the folder value is ignored
            ' here.
            If Application.Parameter.WebTileFileCache.Value.Trim <> "" And GMapControl.Manager.SecondaryCache Is Nothing Then

                ' Default-Cache-Location setzen
                Try
                    ' Reads the date of the last optimisation. The 1900 default makes a first run
                    ' count as overdue. Any failure in reading, converting or optimising is
                    ' swallowed so the form still opens.
                    Dim lastOptimize = CDate(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastOptimize", CStr(New DateTime(1900, 1, 1))))

                    ' Optimises at most about once a month: a last run 31 days ago gives DateDiff
                    ' 31 > 30 and triggers it, while exactly 30 days does not.
                    If DateDiff(DateInterval.Day, lastOptimize, Now) > 30 Then
                        ' mehr als 30 Tage her: optimieren
                        If Not Application.Parameter.WebTileFileCache.Value.EndsWith("\") Then
                            ' Both branches build the same database path under the cache folder,
                            ' inserting a backslash only when the configured folder does not
                            ' already end with one.
                            GMapControl.Manager.OptimizeMapDb(Application.Parameter.WebTileFileCache.Value.Trim & "\" & "TileDBv5\en\Data.gmdb")
                        Else
                            GMapControl.Manager.OptimizeMapDb(Application.Parameter.WebTileFileCache.Value.Trim & "TileDBv5\en\Data.gmdb")
                        End If
                        ' Stores today as a short date string, which the CDate call above parses
                        ' again on the next show.
                        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastOptimize", Now.ToShortDateString)
                    End If
                Catch ex As Exception

                End Try
                ' Lets pending window messages be processed after the optimisation step, before
                ' the cache location is assigned.
                System.Windows.Forms.Application.DoEvents()

                GMapControl.CacheLocation = Application.Parameter.WebTileFileCache.Value.Trim
            End If
            ' Final mode: no folder and no SQL cache gives ServerOnly; otherwise a web connection
            ' gives ServerAndCache and no connection gives CacheOnly, e.g. a configured folder
            ' while offline loads tiles from the cache only.
            If Application.Parameter.WebTileFileCache.Value.Trim = "" And GMapControl.Manager.SecondaryCache Is Nothing Then
                GMapControl.Manager.Mode = AccessMode.ServerOnly
            Else
                If _HasWebConnection Then
                    GMapControl.Manager.Mode = AccessMode.ServerAndCache
                Else
                    GMapControl.Manager.Mode = AccessMode.CacheOnly
                End If
            End If

            ' Es wird kein Cache genutzt
        Else
            GMapControl.Manager.Mode = AccessMode.ServerOnly
        End If

        ' Karteneinstellungen festlegen
        With GMapControl
            ' Keeps tiles of two zoom levels in memory and enables the memory cache; the
            ' empty-tile text appears wherever no tile could be loaded.
            .LevelsKeepInMemmory = 2
            .Manager.ShuffleTilesOnLoad = True
            .Manager.UseMemoryCache = True
            .EmptyTileText = "Kartendaten nicht vorhanden"
            .ForceDoubleBuffer = True
            .MapScaleInfoEnabled = True
            .ShowCenter = False
        End With

        ' Proxy neu setzen, um ein Update zu bekommen
        Try
            ' The proxy goes to the static GMapProvider.WebProxy, so it applies to every provider;
            ' errors here are ignored and the previous proxy value stays.
            If _Optionen.ProxySettings.Proxy.Proxy IsNot Nothing Then GMapProvider.WebProxy = _Optionen.ProxySettings.Proxy.Proxy
        Catch ex As Exception

        End Try

        If Application.Version.AppTitle <> "" Then
            Me.Text = Application.Version.AppTitle & " - Kartenanzeige für Web-Tile-Server"
        Else
            Me.Text = "Kartenanzeige für Web-Tile-Server"
        End If
        System.Windows.Forms.Application.DoEvents()

        ' Minimalzoom, Max Zoom
        GMapControl.MinZoom = 1
        GMapControl.MaxZoom = 17

        GMapControl.SuspendLayout()

        ' Kartenanbieter initialisieren
        Try
            ' Restores the last used provider by GUID, with the OpenStreetMap id as the default; a
            ' failed registry read or lookup also falls back to OpenStreetMap.
            Dim MapProviderGuid = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "GMap_LastMapType", OpenStreetMapProvider.Instance.Id.ToString)
            Dim MapProvider = GetGMapProvider(MapProviderGuid)

            If MapProvider Is Nothing Then
                GMapControl.MapProvider = OpenStreetMapProvider.Instance
            Else
                GMapControl.MapProvider = MapProvider
            End If
        Catch ex As Exception
            GMapControl.MapProvider = OpenStreetMapProvider.Instance
        End Try

        Me.Cursor = Cursors.Hand
        GMapControl.DragButton = Windows.Forms.MouseButtons.Left

        InsertBundeslaender()
        InsertRegionen()
        InsertMaps()

        SetNewMapFunction(clsMap.eMapFunction.Pan)
        SetButtonsEnabled()

        ' The registry stores the toggle as a string; the default "1" makes the toggle start
        ' checked.
        cmdVectorVisible.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Vector_Visible", "1"))

        ' Grid lines are restored only when the app type is Professionell and the user group is
        ' AppUserFreigeber; every other combination forces them off.
        If _App.Version.AppType = clsEnums.eAppType.Professionell And _App.User.UserGroup = clsEnums.eUserGroup.AppUserFreigeber Then
            cmdShowGridLines.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Show_Grid_Lines", "0"))
        Else
            cmdShowGridLines.Checked = False
        End If

        ' Only the Fundpunktanzeige mode chooses an initial view here, in this order: a zoom
        ' extent, then a find spot, then a raster value greater than zero, else the overview map.
        Select Case _MapControlModus

            Case clsMap.eMapControlModus.Fundpunktanzeige

                If Not _Geom_ZoomExtent Is Nothing Then
                    SetNewMapModus(clsMap.eMapModus.Map)
                    ZoomToRect(_Geom_ZoomExtent)
                ElseIf Not _Fundpunkt Is Nothing Then
                    SetNewMapModus(clsMap.eMapModus.Map)
                    ZoomToFindSpot()
                ElseIf _ZoomToRaster > 0 Then
                    ' The raster value is looked up in Raster first and in RasterGerman second; if
                    ' neither finds it, the overview map is shown.
                    Dim Rasteritem = _Bundesland.Raster.GetRasterItemByValue(_ZoomToRaster)
                    If Rasteritem Is Nothing Then Rasteritem = _Bundesland.RasterGerman.GetRasterItemByValue(_ZoomToRaster)
                    If Rasteritem Is Nothing Then
                        SetNewMapModus(clsMap.eMapModus.OverviewMap)
                    Else
                        SetNewMapModus(clsMap.eMapModus.Map)
                        Dim Poly As Polygon = Rasteritem.Polygon
                        ' The global coordinate system takes the raster's PROJ4 string, and the
                        ' polygon is projected to WGS84 only when that system differs, since the
                        ' map is positioned in WGS84 coordinates.
                        _App.NetObjects.CoordSys.PROJ4String = Rasteritem.PROJ4
                        If Not _App.NetObjects.CoordSys.IsEqual(Proj4WGS) Then
                            _App.NetObjects.Projection.ProjectGeometry(Poly, Rasteritem.PROJ4, Proj4WGS)
                        End If
                        ' The zoom extent is the polygon's envelope, passed as min x, min y, max
                        ' x, max y.
                        ZoomToRect(New Extent(Rasteritem.Polygon.EnvelopeInternal.MinX, Rasteritem.Polygon.EnvelopeInternal.MinY, Rasteritem.Polygon.EnvelopeInternal.MaxX, Rasteritem.Polygon.EnvelopeInternal.MaxY))
                    End If
                Else
                    SetNewMapModus(clsMap.eMapModus.OverviewMap)
                End If

        End Select

        ' Editknopf einblenden
        If Application.Version.AppType <> clsEnums.eAppType.Export And _App.Map.GMap_Cache IsNot Nothing Then
            ' The edit button appears only outside the Export app type, only when a global SQL
            ' cache is present, and only for AppSuperUser or AppUserFreigeber; all other cases
            ' hide it.
            Select Case Application.User.UserGroup
                Case clsEnums.eUserGroup.AppSuperUser, clsEnums.eUserGroup.AppUserFreigeber
                    cmdEditData.Visible = True
                Case Else
                    cmdEditData.Visible = False
            End Select
        Else
            cmdEditData.Visible = False
        End If

        ' RefreshStatus runs after the access mode is final, and _IsLoaded is set last, once all
        ' setup steps have completed.
        RefreshStatus()
        Me.ResumeLayout()
        _IsLoaded = True
    End Sub

    ''' <summary>
    ''' Compares each entry of _ValidMaps by GUID and returns the first match. No match, or any
    ''' exception such as an entry that is not a GMapProvider, yields
    ''' OpenStreetMapProvider.Instance, so the result is never Nothing.
    ''' </summary>
    Private Function GetGMapProvider(GUID_Provider As String) As GMapProvider
        Try
            For i = 1 To _ValidMaps.Count
                Dim Provider = TryCast(_ValidMaps(i), GMapProvider)
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Provider.Id.ToString, GUID_Provider) Then
                    Return Provider
                End If
            Next
            Return OpenStreetMapProvider.Instance
        Catch ex As Exception
            Return OpenStreetMapProvider.Instance
        End Try
    End Function

    Private Sub cmdZoomToGeometries_Click(sender As Object, e As EventArgs) Handles cmdZoomToGeometries.Click
        ' Without a stored extent the click has no effect.
        If Not _Geom_ZoomExtent_All Is Nothing Then
            ZoomToRect(_Geom_ZoomExtent_All)
        End If
    End Sub

    Private Sub stlMap_Click(sender As Object, e As EventArgs) Handles stlMap.Click
        ' The label's Tag holds a target that is opened with the shell's default handler when it
        ' is not blank.
        If stlMap.Tag.ToString.Trim <> "" Then
            System.Diagnostics.Process.Start(stlMap.Tag.ToString.Trim)
        End If
    End Sub

#Region "Benutzerobjekte einfügen"
    ''' <summary>
    ''' Each drawing button switches the map function and then refreshes which buttons are enabled;
    ''' the paint handler reads the new function to decide what to draw.
    ''' </summary>
    Private Sub cmdAddUserLine_Click(sender As Object, e As EventArgs) Handles cmdAddUserLine.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawLine)
        SetButtonsEnabled()
    End Sub
    Private Sub cmdAddUserPoint_Click(sender As Object, e As EventArgs) Handles cmdAddUserPoint.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawPoint)
        SetButtonsEnabled()
    End Sub
    Private Sub cmdAddUserPoly_Click(sender As Object, e As EventArgs) Handles cmdAddUserPoly.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawPolygon)
        SetButtonsEnabled()
    End Sub
    Private Sub cmdAddUserRect_Click(sender As Object, e As EventArgs) Handles cmdAddUserRect.Click
        SetNewMapFunction(clsMap.eMapFunction.DrawRect)
        SetButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Draws the shape in progress on top of the map using the user pen colour, dash style and
    ''' width; nothing is drawn unless _User_Drawing is True. Exceptions are swallowed so a painting
    ''' error never propagates.
    ''' </summary>
    Private Sub GMapControl_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles GMapControl.Paint
        Try
            Select Case _MapFunction

                Case clsMap.eMapFunction.DrawRect
                    ' The rectangle is drawn from _User_Rect as it currently stands, in control
                    ' coordinates.
                    If _User_Drawing Then
                        Using Pen As New Pen(_User_Pen_Color)
                            Pen.DashStyle = _User_Pen_DashStyle
                            Pen.Width = _User_Pen_Width
                            e.Graphics.DrawRectangle(Pen, _User_Rect)
                        End Using
                    End If

                Case clsMap.eMapFunction.DrawLine
                    ' Draws the stored segments, then a rubber-band segment from the last stored
                    ' point to _User_Point_Current; with 3 points it draws 0-1, 1-2 and 2-current.
                    If _User_Drawing And _User_Points.Count > 0 Then
                        If _User_Points.Count > 1 Then
                            For i = 1 To _User_Points.Count - 1
                                Using Pen As New Pen(_User_Pen_Color)
                                    Pen.DashStyle = _User_Pen_DashStyle
                                    Pen.Width = _User_Pen_Width
                                    e.Graphics.DrawLine(Pen, _User_Points(i - 1), _User_Points(i))
                                End Using
                            Next
                        End If
                        Using Pen As New Pen(_User_Pen_Color)
                            Pen.DashStyle = _User_Pen_DashStyle
                            Pen.Width = _User_Pen_Width
                            e.Graphics.DrawLine(Pen, _User_Points(_User_Points.Count - 1), _User_Point_Current)
                        End Using
                    End If

                Case clsMap.eMapFunction.DrawPolygon
                    ' Same as the line case, plus a closing segment from the first point to
                    ' _User_Point_Current; with a single point both extra segments run from point
                    ' 0 to the current position.
                    If _User_Drawing And _User_Points.Count > 0 Then
                        If _User_Points.Count > 1 Then
                            For i = 1 To _User_Points.Count - 1
                                Using Pen As New Pen(_User_Pen_Color)
                                    Pen.DashStyle = _User_Pen_DashStyle
                                    Pen.Width = _User_Pen_Width
                                    e.Graphics.DrawLine(Pen, _User_Points(i - 1), _User_Points(i))
                                End Using
                            Next
                        End If
                        Using Pen As New Pen(_User_Pen_Color)
                            Pen.DashStyle = _User_Pen_DashStyle
                            Pen.Width = _User_Pen_Width
                            e.Graphics.DrawLine(Pen, _User_Points(_User_Points.Count - 1), _User_Point_Current)
                        End Using
                        Using Pen As New Pen(_User_Pen_Color)
                            Pen.DashStyle = _User_Pen_DashStyle
                            Pen.Width = _User_Pen_Width
                            e.Graphics.DrawLine(Pen, _User_Points(0), _User_Point_Current)
                        End Using
                    End If

            End Select

        Catch ex As Exception

        End Try
    End Sub
    Private Sub cmdClearUserObjects_Click(sender As Object, e As EventArgs) Handles cmdClearUserObjects.Click
        Try
            ClearUserObjects()
            ' Refresh forces an immediate repaint so the cleared objects disappear at once.
            GMapControl.Refresh()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#End Region

#Region "Methoden"

    ''' <summary> Aktuelle Statusmeldungen anzeigen</summary>
    Private Sub RefreshStatus()
        Dim InternetTestInfo = ""
        Dim CacheDataBaseInfo = ""

        ' Any failure leaves the status items as they were.
        Try

            ' A known web connection upgrades CacheOnly to ServerAndCache before the status is
            ' built, so the mode shown matches the connection.
            If _HasWebConnection And GMapControl.Manager.Mode = AccessMode.CacheOnly Then
                GMapControl.Manager.Mode = AccessMode.ServerAndCache
            End If

            ' Internet-Infos
            If _Optionen.LocalizationSettings.IsNoCheckWebConnection Then
                ' The connection text reports either that the check was skipped or its result, and
                ' a proxy note is appended when a proxy is set.
                InternetTestInfo = "Internetprüfung nicht durchgeführt"
            Else
                If _HasWebConnection Then
                    InternetTestInfo = "Internetprüfung durchgeführt, Ergebnis: Internetverbindung verfügbar"
                Else
                    InternetTestInfo = "Internetprüfung durchgeführt, Ergebnis: Internetverbindung nicht verfügbar"
                End If
            End If
            If _Optionen.ProxySettings.Proxy.Proxy IsNot Nothing Then
                InternetTestInfo += ", Proxy-Einstellungen gesetzt"
            End If

            ' Icons and tooltips follow the current access mode. In the two cache modes the cache
            ' source is chosen in this order: the SQL secondary cache, then the folder
            ' CacheLocation, then none.
            Select Case GMapControl.Manager.Mode

                Case AccessMode.CacheOnly
                    stlConnection.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.No)
                    stlConnection.ToolTipText = "Lade keine Kartenkacheln aus dem Internet (" & InternetTestInfo.Trim & ")"

                    If Not GMapControl.Manager.SecondaryCache Is Nothing Then
                        stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.DataBaseServer)
                        stlCacheDataBase.ToolTipText = "SQL-Server Kartencache: " & Application.Map.GMap_ServerCacheConnectionStringText
                    ElseIf GMapControl.CacheLocation.Trim <> "" Then
                        stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.Folder)
                        stlCacheDataBase.ToolTipText = "Lokaler Kartencache: " & GMapControl.CacheLocation.Trim
                    Else
                        stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.No)
                        stlCacheDataBase.ToolTipText = "Kein Kartencache festgelegt"
                    End If

                Case AccessMode.ServerAndCache
                    stlConnection.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.WorldConnect)
                    stlConnection.ToolTipText = "Lade Kartenkacheln aus dem Internet (" & InternetTestInfo.Trim & ")"

                    If Not GMapControl.Manager.SecondaryCache Is Nothing Then
                        stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.DataBaseServer)
                        stlCacheDataBase.ToolTipText = "SQL-Server Kartencache: " & Application.Map.GMap_ServerCacheConnectionStringText
                    ElseIf GMapControl.CacheLocation.Trim <> "" Then
                        stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.Folder)
                        stlCacheDataBase.ToolTipText = "Lokaler Kartencache: " & GMapControl.CacheLocation.Trim
                    Else
                        stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.No)
                        stlCacheDataBase.ToolTipText = "Kein Kartencache festgelegt"
                    End If

                ' ServerOnly always reports the cache as unused, even when a cache is configured.
                Case AccessMode.ServerOnly
                    stlConnection.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.WorldConnect)
                    stlConnection.ToolTipText = "Lade Kartenkacheln aus dem Internet (" & InternetTestInfo.Trim & ")"

                    stlCacheDataBase.Image = _App.NetObjects.Ressourcen.GetImage(eIcons.No)
                    stlCacheDataBase.ToolTipText = "Kartencache wird nicht verwendet"

            End Select

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Menü"


#End Region

End Class
