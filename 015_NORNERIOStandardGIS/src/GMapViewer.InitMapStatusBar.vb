' Part of a Windows Forms user control that shows a GMap.NET web-tile map beside a DotSpatial map
' control. InitControl sets the toolbar icons, hides some buttons and clears the status labels,
' then calls InitMap. InitMap restores the stored zoom step and map provider, chooses the tile
' access mode from cache availability and the web check, clamps the zoom to the provider's limits,
' and ends by refreshing the buttons and the status bar. RefreshStatusBar turns the Manager mode
' and the primary cache type into status-bar icons and tooltips, and it runs again at every tile
' load start. The marker, polygon and route handlers keep _LastItemTag pointing at the hovered
' item and raise ItemClicked with the item's Tag on a left click. SavePicture writes the control's
' Image to a file chosen in a dialog and remembers that file's path in the stored settings.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Symbology
Imports GMap.NET
Imports GMap.NET.CacheProviders
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports NetTopologySuite.Geometries
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Net

Partial Public Class GMapViewer
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Asks for a target file and stores its path under "LastSavePictureFile". It deletes any
  ''' existing file at that path, then writes Me.Image in the format given by the extension. Success
  ''' is judged only by whether the file exists afterwards.
  ''' </summary>
  Public Sub SavePicture()

    Dim SaveFileDialog As New SaveFileDialog
    Dim sPath As String

    With SaveFileDialog

      .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
      .FilterIndex = 1

      ' Only the folder of the last saved file is reused as the start directory. For example, a
      ' stored "C:\Maps\a.png" gives "C:\Maps". An empty setting leaves InitialDirectory empty.
      sPath = Me.Registry.Get34uFormSetting(AppTitle, Me.RegistryName, "LastSavePictureFile", "")
      If sPath <> "" Then
        Dim myFile As New IO.FileInfo(sPath)
        sPath = myFile.DirectoryName
      End If
      .InitialDirectory = sPath
      .Title = "Kartenbild speichern"
      .FileName = "WebTileKarte.png"
      .CheckPathExists = True
      .RestoreDirectory = True

      .DefaultExt = "*.png"

      ' Cancelling the dialog, or confirming with an empty name, returns before anything is stored
      ' or written.
      If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
      sPath = .FileName
      If sPath = "" Then Exit Sub

    End With

    ' The path is stored before the image is written, so it is remembered even when the export
    ' then fails.
    Me.Registry.Save34uFormSetting(AppTitle, Me.RegistryName, "LastSavePictureFile", sPath)

    ' The old file is removed first so that the existence check after saving can only succeed for
    ' a newly written file. If the file is still there after the delete, the export is abandoned
    ' with the failure message.
    If System.IO.File.Exists(sPath) Then
      System.IO.File.Delete(sPath)
      If System.IO.File.Exists(sPath) Then
        MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
      End If
    End If

    Dim SavedImage As Image = Me.Image

    ' The extension is compared in lower case, so ".PNG" also selects PNG. Any extension other
    ' than these four writes nothing, and the check below then reports a failed export.
    Select Case System.IO.Path.GetExtension(sPath).ToLower
      Case ".png" : SavedImage.Save(sPath, Imaging.ImageFormat.Png)
      Case ".gif" : SavedImage.Save(sPath, Imaging.ImageFormat.Gif)
      Case ".tif" : SavedImage.Save(sPath, Imaging.ImageFormat.Tiff)
      Case ".jpg" : SavedImage.Save(sPath, Imaging.ImageFormat.Jpeg)
    End Select

    If System.IO.File.Exists(sPath) Then
      MessageBox.Show("Das Kartenbild wurde exportiert.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    Else
      MessageBox.Show("Das Kartenbild konnte nicht exportiert werden.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If

  End Sub

  ''' <summary>
  ''' Runs only once unless ForceInit is True. _IsInit is set only after InitMap returns. On the
  ''' first call _IsInit is therefore still False when InitMap checks it, so InitMap runs even
  ''' without ForceInit.
  ''' </summary>
  Public Sub InitControl(Optional ByVal ForceInit As Boolean = False)

    If _IsInit = True AndAlso ForceInit = False Then Exit Sub

    Me.GMapControl.Dock = DockStyle.Fill
    Me.DotSpatialMapControl.Dock = DockStyle.Fill

    Me.DotSpatialMapControl.FunctionMode = FunctionMode.ZoomPan

    Me.cmdZoomIn.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.LupePlusSchwarz)
    Me.cmdZoomOut.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.LupeMinusSchwarz)

    Me.cmdZoomToFundpunkt.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.FundpunktZuZoomen)
    Me.cmdZoomGeometries.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.PolygonZuZoomen)
    Me.cmdZoomAll.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.VollbildZoom)

    Me.cmdPan.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Handwerkzeug)
    Me.cmdSelectItems.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.PolygonEinfuegen)

    Me.cmdRefreshPic.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Aktualisieren_blau)

    Me.cmdImportMapData.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.ImportMapData)
    Me.cmdExportMapData.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.ExportMapData)

    Me.cmdSavePicture.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.PictureData)

    Me.cmdVectorVisible.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Sichtbar)
    Me.cmdDrawPolygonFill.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Polygonzeichen)

    Me.cmdDrawRaster.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Farbpalette)
    Me.cmdDrawTileBorders.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Kachelrahmen)

    ' At initialisation only the zoom-all button stays visible among the zoom buttons. Import,
    ' export, zoom to geometries and zoom to Fundpunkt are hidden here.
    Me.cmdExportMapData.Visible = False
    Me.cmdImportMapData.Visible = False

    Me.cmdZoomAll.Visible = True
    Me.cmdZoomGeometries.Visible = False
    Me.cmdZoomToFundpunkt.Visible = False

    Me.ToolStripSeparator6.Visible = False

    ' These labels start empty; RefreshStatusBar at the end of InitMap fills the map, reference
    ' system and zoom texts again.
    Me.stlMap.Text = ""
    Me.stlZoom.Text = ""
    Me.stlCoordinates.Text = ""
    Me.stlReferenzsystem.Text = ""

    Me.picNoMap.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons.Maps_Gray)

    ' The no-map panel is docked over the whole control and shown at this point of initialisation.
    Me.Panel_NoMap.Dock = DockStyle.Fill
    Me.Panel_NoMap.Visible = True

    ' ForceInit is passed through, so a forced re-initialisation also rebuilds the map settings.
    InitMap(ForceInit)

    _IsInit = True

  End Sub

  ''' <summary>
  ''' Sets up the tile map in a fixed order: stored zoom, web check, cache and access mode, control
  ''' options, stored provider, zoom limits, map lists, padding, provider key, then the flags and
  ''' the button and status refresh. Once _IsInit is True, a direct call does nothing unless it is
  ''' forced.
  ''' </summary>
  Public Sub InitMap(Optional ByVal ForceInit As Boolean = False)

    If _IsInit = True AndAlso ForceInit = False Then Exit Sub

    ' _IsLoaded stays False while the map is being reconfigured and is set True only after all
    ' settings are applied.
    _IsLoaded = False

    ' The stored zoom step defaults to cPointZoom and is clamped to the provider's range further
    ' down.
    Dim LastZoomStep As Integer = CInt(Me.Registry.Get34uFormSetting(AppTitle, Me.RegistryName, "LastZoomStep", cPointZoom.ToString))
    Me.GMapControl.Zoom = LastZoomStep

    ' When the web check is disabled, a connection is simply assumed. This then allows
    ' ServerAndCache mode whenever a cache exists.
    If Me._IsNoCheckWebConnection = True Then
      _HasWebConnection = True
    Else
      _HasWebConnection = NORNERIO.Standard.Components.clsGlobalFunctions.CheckWebConnection(Me.Proxy, "https://www.google.de")
    End If

    If Me.IsCacheUsed = False Then
      Me.GMapControl.Manager.Mode = AccessMode.ServerOnly
    End If
    ' Whatever the branch above did, the mode is now ServerOnly. It changes below only when a
    ' primary cache gets assigned.
    Me.GMapControl.Manager.Mode = AccessMode.ServerOnly

    ' Both caches are cleared so that a forced re-initialisation never keeps an old cache. Because
    ' of this, the next condition depends only on IsCacheUsed.
    Me.GMapControl.Manager.PrimaryCache = Nothing
    Me.GMapControl.Manager.SecondaryCache = Nothing

    If Me.IsCacheUsed = True AndAlso Me.GMapControl.Manager.PrimaryCache Is Nothing Then
      Me.GMapControl.Manager.PrimaryCache = Me.TileCache
    End If

    ' If TileCache yielded Nothing, the mode stays ServerOnly.
    If Me.IsCacheUsed = True AndAlso Me.GMapControl.Manager.PrimaryCache Is Nothing Then
      Me.GMapControl.Manager.Mode = AccessMode.ServerOnly
    End If

    ' Resulting modes: a cache with a web connection gives ServerAndCache, a cache without a
    ' connection gives CacheOnly, and no cache gives ServerOnly whatever the connection.
    If Not Me.GMapControl.Manager.PrimaryCache Is Nothing Then
      If Me._HasWebConnection = True Then
        Me.GMapControl.Manager.Mode = AccessMode.ServerAndCache
      Else
        Me.GMapControl.Manager.Mode = AccessMode.CacheOnly
      End If
    End If

    With Me.GMapControl

      ' Copies the viewer's setting, whose field defaults to 1, into the GMap control.
      .LevelsKeepInMemmory = Me.LevelsKeepInMemmory

      .Manager.ShuffleTilesOnLoad = True
      .Manager.UseMemoryCache = False
      .Manager.UseDirectionsCache = False

      .Manager.BoostCacheEngine = True

      .EmptyTileText = "Kartendaten nicht vorhanden"
      .ForceDoubleBuffer = True

      .MapScaleInfoEnabled = False

      ' MaxZoom 17 is only provisional. The selected provider's MaxZoom and then the GMapMaps
      ' limits below overwrite it.
      .MinZoom = 0
      .MaxZoom = 17

      .ShowCenter = False

    End With

    ' Assigning the property to itself runs its setter again with the current value, so the
    ' setter's effect is applied to the freshly configured control.
    Me.IsShowKachelgrenzen = Me.IsShowKachelgrenzen

    Try
      ' The stored provider ID defaults to OpenStreetMapGermanyProvider. A stored plain
      ' OpenStreetMapProvider ID is replaced by the Germany variant, and the replacement is saved
      ' back.
      Dim LastMapType As String = Me.Registry.Get34uFormSetting(AppTitle, Me.RegistryName, "GMap_LastMapType", OpenStreetMapGermanyProvider.Instance.Id.ToString)
      Select Case LastMapType
        Case OpenStreetMapProvider.Instance.Id.ToString
          Me.Registry.Save34uFormSetting(AppTitle, Me.RegistryName, "GMap_LastMapType", OpenStreetMapGermanyProvider.Instance.Id.ToString)
          LastMapType = OpenStreetMapGermanyProvider.Instance.Id.ToString
      End Select

      ' Excluded providers are compared after FormatGUID_Std normalisation. An excluded stored ID
      ' falls back to OpenStreetMapGermanyProvider, and that fallback is saved.
      If Me.ExcludeGMapMaps.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(LastMapType)) = True Then
        Me.Registry.Save34uFormSetting(AppTitle, Me.RegistryName, "GMap_LastMapType", OpenStreetMapGermanyProvider.Instance.Id.ToString)
        LastMapType = OpenStreetMapGermanyProvider.Instance.Id.ToString
      End If

      ' "0" means no background map. In that case no provider is assigned here, so the control
      ' keeps whatever MapProvider it already had.
      If LastMapType = "0" Then
        Me.NoBackgroundMap = True
      Else
        ' An ID that GMapMaps does not know gives Nothing and falls back to
        ' OpenStreetMapGermanyProvider. This fallback is not written back to the settings.
        Dim TempMapProvider As GMapProvider = Me.GMapMaps.GetMapProvider(LastMapType)
        If TempMapProvider Is Nothing Then
          Me.GMapControl.MapProvider = OpenStreetMapGermanyProvider.Instance
        Else
          Me.GMapControl.MapProvider = TempMapProvider
          If TempMapProvider.MaxZoom.HasValue = True Then
            Me.GMapControl.MaxZoom = TempMapProvider.MaxZoom.Value
          End If
        End If
        ' Underscores in the provider name become spaces, so "Open_Street_Map" is shown as "Open
        ' Street Map".
        Me.stlMap.Text = Me.GMapControl.MapProvider.Name.ToString.Replace("_", " ").Trim
        Me.NoBackgroundMap = False
      End If
    Catch ex As Exception
      ' Any exception in this block ends up with OpenStreetMapGermanyProviderDE. On that path
      ' stlMap and NoBackgroundMap are left unchanged.
      Me.GMapControl.MapProvider = OpenStreetMapGermanyProviderDE.Instance
    End Try

    ' The current zoom is clamped into the provider range held by GMapMaps. For example, a stored
    ' 19 with a provider maximum of 18 becomes 18. Clamping happens before MaxZoom and MinZoom are
    ' replaced.
    If Me.GMapControl.Zoom > Me.GMapMaps.GetMapProviderMaxZoom(Me.GMapControl.MapProvider.Id.ToString) Then
      Me.GMapControl.Zoom = Me.GMapMaps.GetMapProviderMaxZoom(Me.GMapControl.MapProvider.Id.ToString)
    End If

    If Me.GMapControl.Zoom < Me.GMapMaps.GetMapProviderMinZoom(Me.GMapControl.MapProvider.Id.ToString) Then
      Me.GMapControl.Zoom = Me.GMapMaps.GetMapProviderMinZoom(Me.GMapControl.MapProvider.Id.ToString)
    End If

    ' These GMapMaps limits replace both the fixed 0 to 17 range and the provider's own MaxZoom
    ' set earlier.
    Me.GMapControl.MaxZoom = Me.GMapMaps.GetMapProviderMaxZoom(Me.GMapControl.MapProvider.Id.ToString)
    Me.GMapControl.MinZoom = Me.GMapMaps.GetMapProviderMinZoom(Me.GMapControl.MapProvider.Id.ToString)

    Me.Cursor = Cursors.Hand
    Me.GMapControl.DragButton = MouseButtons.Left

    Me.DotSpatialMapControl.FunctionMode = FunctionMode.ZoomPan

    InsertMaps()
    InsertOverlayMaps()

    SetMapPadding(False)

    UpdateMapProviderKey()

    Me.Visible = True
    ' Both flags are set before RefreshButtons and RefreshStatusBar, so those calls already see
    ' the map as loaded and initialised.
    _IsLoaded = True

    _IsInitMap = True

    RefreshButtons()
    RefreshStatusBar()

  End Sub

#Region "Zoom"

#Region "Zoom - Bedienungshandlungen - Klicks"

  Private Sub cmdZoomAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomAll.Click

    ZoomToProviderExtent()

  End Sub

  Private Sub cmdZoomGeometries_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomGeometries.Click

    ZoomToGeometries()

  End Sub

  Private Sub cmdZoomToFundpunkt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoomToFundpunkt.Click

    ZoomToFundpunkt()

  End Sub

#End Region

#End Region

#Region "GMapControl.Manager - TileAccessFailed / LoadCompleted"

#End Region

#Region "Statusleiste"

  ''' <summary>
  ''' Builds the connection and cache indicators from the Manager mode and the PrimaryCache type,
  ''' then shows the map name and zoom and re-clamps the zoom. It runs at every tile load start, so
  ''' its mode change and clamp are applied repeatedly.
  ''' </summary>
  Private Sub RefreshStatusBar()

    ' Once _HasWebConnection is True, CacheOnly is upgraded to ServerAndCache before the
    ' indicators are chosen.
    If Me._HasWebConnection = True AndAlso Me.GMapControl.Manager.Mode = AccessMode.CacheOnly Then Me.GMapControl.Manager.Mode = AccessMode.ServerAndCache

    Dim ConnectionText As String

    ' The connection text has three states: check skipped, connection available, and connection
    ' not available.
    If Me.IsNoCheckWebConnection = True Then
      ConnectionText = "Internetprüfung nicht durchgeführt"
    Else
      If Me._HasWebConnection = True Then
        ConnectionText = "Internetprüfung durchgeführt, Ergebnis: Internetverbindung verfügbar"
      Else
        ConnectionText = "Internetprüfung durchgeführt, Ergebnis: Internetverbindung nicht verfügbar"
      End If
    End If

    ' The proxy note is added only when both the Proxy object and its inner Proxy are set.
    If Not Me.Proxy Is Nothing Then
      If Not Me.Proxy.Proxy Is Nothing Then ConnectionText &= ", Proxy-Einstellungen gesetzt"
    End If

    ' Modes that load from the server show the blue globe, and CacheOnly shows the grey icon. The
    ' tooltip carries the connection text in brackets.
    Select Case Me.GMapControl.Manager.Mode
      Case AccessMode.ServerAndCache, AccessMode.ServerOnly
        Me.stlConnection.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Globe_Blue)
        Me.stlConnection.ToolTipText = "Lade Kartenkacheln aus dem Internet (" & ConnectionText.Trim & ")"
      Case AccessMode.CacheOnly
        Me.stlConnection.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
        Me.stlConnection.ToolTipText = "Lade keine Kartenkacheln aus dem Internet (" & ConnectionText.Trim & ")"
    End Select

    ' Both cache labels start as "not set" and grey. They stay that way in the cache modes when
    ' PrimaryCache is Nothing.
    Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
    Me.stlCacheDataBase.ToolTipText = "Kein Server-Kartencache festgelegt"

    Me.stlCacheFile.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
    Me.stlCacheFile.ToolTipText = "Kein File-Kartencache festgelegt"

    Select Case Me.GMapControl.Manager.Mode

      Case AccessMode.ServerAndCache, AccessMode.CacheOnly

        If Not Me.GMapControl.Manager.PrimaryCache Is Nothing Then

          ' For the SQL Server, Oracle and PostgreSQL caches, the database label shows the
          ' connection text and the file label is greyed out as unused.
          If TypeOf Me.GMapControl.Manager.PrimaryCache Is MsSQLPureImageCache Then
            Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.SqlServer)
            Me.stlCacheDataBase.ToolTipText = "SQL-Server Kartencache: " & Me.ServerCacheConnectionStringText

            Me.stlCacheFile.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
            Me.stlCacheFile.ToolTipText = "File-Kartencache wird nicht verwendet"

          ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is OraclePureImageCache Then
            Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Oracle)
            Me.stlCacheDataBase.ToolTipText = "Oracle Kartencache: " & Me.ServerCacheConnectionStringText

            Me.stlCacheFile.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
            Me.stlCacheFile.ToolTipText = "File-Kartencache wird nicht verwendet"

          ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is PostgreSQLPureImageCache Then
            Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.PostgreSQL)
            Me.stlCacheDataBase.ToolTipText = "PostGreSQL Kartencache: " & Me.ServerCacheConnectionStringText

            Me.stlCacheFile.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
            Me.stlCacheFile.ToolTipText = "File-Kartencache wird nicht verwendet"

          ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is MsSQLCePureImageCache Then

            ' For file-based caches, the database label shows the recorded server-cache error with
            ' an error icon when ServerCacheConnectionError is non-empty; otherwise it is greyed
            ' out as unused.
            If Me.ServerCacheConnectionError.Trim <> "" Then
              Me.stlCacheDataBase.ToolTipText = "Server-Kartencache: " & Me.ServerCacheConnectionStringText & vbCrLf & Me.ServerCacheConnectionError
              Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.CacheError)
            Else
              Me.stlCacheDataBase.ToolTipText = "Server-Kartencache wird nicht verwendet"
              Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
            End If

            ' The displayed path is FileCacheFolder with a backslash ensured, followed by the
            ' cache's fixed file name. For example, "C:\Cache" becomes
            ' "C:\Cache\TileDBv3\Data.sdf". The path is only shown, never checked.
            Dim FilePath As String = Me.FileCacheFolder
            If Not FilePath.EndsWith("\") Then FilePath &= "\"
            FilePath &= "TileDBv3\Data.sdf"

            Me.stlCacheFile.Image = _Ressourcen.GetMimeImage(".sdf")
            Me.stlCacheFile.ToolTipText = "Datei Kartencache: " & FilePath

          ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is SQLitePureImageCache Then

            If Me.ServerCacheConnectionError.Trim <> "" Then
              Me.stlCacheDataBase.ToolTipText = "Server-Kartencache: " & Me.ServerCacheConnectionStringText & vbCrLf & Me.ServerCacheConnectionError
              Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.CacheError)
            Else
              Me.stlCacheDataBase.ToolTipText = "Server-Kartencache wird nicht verwendet"
              Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
            End If

            Dim FilePath As String = Me.FileCacheFolder
            If Not FilePath.EndsWith("\") Then FilePath &= "\"
            FilePath &= "TileDBv3\Data.db"

            Me.stlCacheFile.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.SQLite)
            Me.stlCacheFile.ToolTipText = "Datei Kartencache: " & FilePath

          ElseIf TypeOf Me.GMapControl.Manager.PrimaryCache Is AccessPureImageCache Then

            If Me.ServerCacheConnectionError.Trim <> "" Then
              Me.stlCacheDataBase.ToolTipText = "Server-Kartencache: " & Me.ServerCacheConnectionStringText & vbCrLf & Me.ServerCacheConnectionError
              Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.CacheError)
            Else
              Me.stlCacheDataBase.ToolTipText = "Server-Kartencache wird nicht verwendet"
              Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
            End If

            Dim FilePath As String = Me.FileCacheFolder
            If Not FilePath.EndsWith("\") Then FilePath &= "\"
            FilePath &= "TileDBv3\Data.mdb"

            Me.stlCacheFile.Image = _Ressourcen.GetMimeImage(".mdb")
            Me.stlCacheFile.ToolTipText = "Datei Kartencache: " & FilePath

          End If

        End If

      ' ServerOnly shows both cache labels grey as unused, even when a cache object exists.
      Case AccessMode.ServerOnly
        Me.stlCacheDataBase.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
        Me.stlCacheDataBase.ToolTipText = "Server-Kartencache wird nicht verwendet"

        Me.stlCacheFile.Image = _Ressourcen.GetImage(RessourcenFiles.eIcons16.Ausgrauen)
        Me.stlCacheFile.ToolTipText = "File-Kartencache wird nicht verwendet"

    End Select

    ' Both branches set the same reference-system text. Only the map name depends on whether a
    ' provider is set and the control is visible.
    If Not Me.GMapControl.MapProvider Is Nothing AndAlso Me.GMapControl.Visible = True Then
      Me.stlReferenzsystem.Text = "Geographische Koordinaten (WGS 84)   "
      Me.stlMap.Text = Me.GMapControl.MapProvider.Name.ToString.Replace("_", " ").Trim
    Else
      Me.stlReferenzsystem.Text = "Geographische Koordinaten (WGS 84)   "
      Me.stlMap.Text = ""
    End If

    ' A failure while formatting the zoom text is swallowed, and the label keeps its previous
    ' text.
    Try
      Me.stlZoom.Text = "Zoom: " & CStr(Me.GMapControl.Zoom) & "   "
    Catch ex As Exception

    End Try

    ' Only the upper limit is re-applied here. MinZoom keeps the value InitMap set.
    If Me.GMapControl.Zoom > Me.GMapMaps.GetMapProviderMaxZoom(Me.GMapControl.MapProvider.Id.ToString) Then
      Me.GMapControl.Zoom = Me.GMapMaps.GetMapProviderMaxZoom(Me.GMapControl.MapProvider.Id.ToString)
    End If

    Me.GMapControl.MaxZoom = Me.GMapMaps.GetMapProviderMaxZoom(Me.GMapControl.MapProvider.Id.ToString)

    Me.RefreshStatusLabelZoom()

  End Sub

#End Region

#Region "Neue Items"

#Region "IPointItem"

#End Region

#Region "IPolyLineItem"

#End Region

#Region "IPolygonItem"

#End Region

#End Region

#Region "Neue - Eventhandler"

#Region "Item Clicked"

#End Region

#Region "GMapControl.OnMarkerXXXX:   Click, Enter, Leave"

  ''' <summary>
  ''' A left click forwards the marker's Tag through ItemClicked; other buttons are ignored. The
  ''' polygon and route handlers below follow the same pattern.
  ''' </summary>
  Private Sub GMapControl_OnMarkerClick(ByVal item As GMapMarker, ByVal e As MouseEventArgs) Handles GMapControl.OnMarkerClick

    Select Case e.Button

      Case Windows.Forms.MouseButtons.Left
        RaiseEvent ItemClicked(item.Tag)

      Case Else

    End Select

  End Sub

  ''' <summary>
  ''' Holds the tooltip text of the marker under the mouse. It is set on enter when tooltips are
  ''' enabled and cleared on leave.
  ''' </summary>
  Private _Timer_ToolTip As String = ""

  Private Sub GMapControl_OnMarkerEnter(ByVal item As GMapMarker) Handles GMapControl.OnMarkerEnter

    ' _LastItemTag always follows the most recently entered marker, polygon or route.
    _LastItemTag = item.Tag

    _Timer_ToolTip = ""

    If Me.IsShowToolTips = True Then
      _Timer_ToolTip = item.ToolTipText.Trim
    End If

  End Sub

  Private Sub GMapControl_OnMarkerLeave(ByVal item As GMapMarker) Handles GMapControl.OnMarkerLeave

    ' The tag is cleared only if the item being left is, by reference, the last one entered. A
    ' late leave from another item therefore does not clear the current one.
    If _LastItemTag Is item.Tag Then _LastItemTag = Nothing

    _Timer_ToolTip = ""
    ' The tooltip is hidden whenever any marker is left.
    Me.ToolTip.Hide(Me)

  End Sub

#End Region

#Region "GMapControl.OnPolygonXXXX:   Enter, Leave"

  Private Sub GMapControl_OnPolygonClick(ByVal item As GMapPolygon, ByVal e As MouseEventArgs) Handles GMapControl.OnPolygonClick

    Select Case e.Button

      Case Windows.Forms.MouseButtons.Left
        RaiseEvent ItemClicked(item.Tag)

      Case Else

    End Select


  End Sub

  ''' <summary>
  ''' Polygons and routes only track the hovered tag; unlike markers, they set no tooltip text.
  ''' </summary>
  Private Sub GMapControl_OnPolygonEnter(ByVal item As GMapPolygon) Handles GMapControl.OnPolygonEnter

    _LastItemTag = item.Tag

  End Sub

  Private Sub GMapControl_OnPolygonLeave(ByVal item As GMapPolygon) Handles GMapControl.OnPolygonLeave

    If _LastItemTag Is item.Tag Then _LastItemTag = Nothing

  End Sub

#End Region

#Region "GMapControl.OnRouteXXXX:   Enter, Leave"

  Private Sub GMapControl_OnRouteClick(ByVal item As GMapRoute, ByVal e As MouseEventArgs) Handles GMapControl.OnRouteClick

    Select Case e.Button

      Case Windows.Forms.MouseButtons.Left
        RaiseEvent ItemClicked(item.Tag)

      Case Else

    End Select

  End Sub

  Private Sub GMapControl_OnRouteEnter(ByVal item As GMapRoute) Handles GMapControl.OnRouteEnter

    _LastItemTag = item.Tag

  End Sub

  Private Sub GMapControl_OnRouteLeave(ByVal item As GMapRoute) Handles GMapControl.OnRouteLeave

    If _LastItemTag Is item.Tag Then _LastItemTag = Nothing

  End Sub

#End Region

#End Region

#Region "GMapControl.OnTileLoadStart / OnTileLoadComplete"

  ''' <summary>
  ''' A full garbage collection is forced after every completed tile load.
  ''' </summary>
  Private Sub GMapControl_OnTileLoadComplete(ElapsedMilliseconds As Long) Handles GMapControl.OnTileLoadComplete

    System.GC.Collect()

  End Sub

  ''' <summary>
  ''' The event is passed on to listeners first, then the status bar is rebuilt, which may also
  ''' change the access mode and clamp the zoom.
  ''' </summary>
  Private Sub GMapControl_OnTileLoadStart() Handles GMapControl.OnTileLoadStart

    RaiseEvent OnTileLoadStart()

    RefreshStatusBar()

  End Sub

#End Region

  Public Sub New()

    InitializeComponent()

  End Sub

#Region "RasterButton / Kachelgrenzen - Klicks"

  ''' <summary>
  ''' Toggles the raster display. The map is redrawn only once InitMap has run, but the buttons are
  ''' refreshed in either case.
  ''' </summary>
  Private Sub cmdDrawRaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDrawRaster.Click

    Me.IsShowRaster = Not Me.IsShowRaster

    If Me.IsInitMap = True Then RefreshMap(False)

    RefreshButtons()

  End Sub

  ''' <summary>
  ''' Toggles the tile-border display through the property. No map refresh happens here.
  ''' </summary>
  Private Sub cmdDrawTileBorders_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDrawTileBorders.Click

    Me.IsShowKachelgrenzen = Not Me.IsShowKachelgrenzen

    RefreshButtons()

  End Sub

  ''' <summary>
  ''' Projects the polygon's first four coordinates to control pixels and clamps each into 0..Width
  ''' and 0..Height. It then rejects the raster if any two neighbouring corners coincide, with
  ''' corner 4 compared to corner 1. The polygon needs at least four coordinates.
  ''' </summary>
  Private Function IsRasterValid(ByVal oPolygon As Polygon) As Boolean

    Dim oPoint1 As GPoint = Me.GMapControl.FromLatLngToLocal(New PointLatLng(oPolygon.Coordinates(0).Y, oPolygon.Coordinates(0).X))
    Dim oPoint2 As GPoint = Me.GMapControl.FromLatLngToLocal(New PointLatLng(oPolygon.Coordinates(1).Y, oPolygon.Coordinates(1).X))
    Dim oPoint3 As GPoint = Me.GMapControl.FromLatLngToLocal(New PointLatLng(oPolygon.Coordinates(2).Y, oPolygon.Coordinates(2).X))
    Dim oPoint4 As GPoint = Me.GMapControl.FromLatLngToLocal(New PointLatLng(oPolygon.Coordinates(3).Y, oPolygon.Coordinates(3).X))

    If oPoint1.X < 0 Then oPoint1.X = 0
    If oPoint1.X > Me.GMapControl.Width Then oPoint1.X = Me.GMapControl.Width
    If oPoint1.Y < 0 Then oPoint1.Y = 0
    If oPoint1.Y > Me.GMapControl.Height Then oPoint1.Y = Me.GMapControl.Height

    If oPoint2.X < 0 Then oPoint2.X = 0
    If oPoint2.X > Me.GMapControl.Width Then oPoint2.X = Me.GMapControl.Width
    If oPoint2.Y < 0 Then oPoint2.Y = 0
    If oPoint2.Y > Me.GMapControl.Height Then oPoint2.Y = Me.GMapControl.Height

    If oPoint3.X < 0 Then oPoint3.X = 0
    If oPoint3.X > Me.GMapControl.Width Then oPoint3.X = Me.GMapControl.Width
    If oPoint3.Y < 0 Then oPoint3.Y = 0
    If oPoint3.Y > Me.GMapControl.Height Then oPoint3.Y = Me.GMapControl.Height

    If oPoint4.X < 0 Then oPoint4.X = 0
    If oPoint4.X > Me.GMapControl.Width Then oPoint4.X = Me.GMapControl.Width
    If oPoint4.Y < 0 Then oPoint4.Y = 0
    If oPoint4.Y > Me.GMapControl.Height Then oPoint4.Y = Me.GMapControl.Height

    If oPoint1.X < -4000 OrElse oPoint1.Y < -4000 Then
      Return False
    ElseIf oPoint2.X < -4000 OrElse oPoint2.Y < -4000 Then
      Return False
    ElseIf oPoint3.X < -4000 OrElse oPoint3.Y < -4000 Then
      Return False
    ElseIf oPoint4.X < -4000 OrElse oPoint4.Y < -4000 Then
      Return False
    ElseIf oPoint1.X = oPoint2.X AndAlso oPoint1.Y = oPoint2.Y Then
      Return False
    ElseIf oPoint2.X = oPoint3.X AndAlso oPoint2.Y = oPoint3.Y Then
      Return False
    ElseIf oPoint3.X = oPoint4.X AndAlso oPoint3.Y = oPoint4.Y Then
      Return False
    ElseIf oPoint4.X = oPoint1.X AndAlso oPoint4.Y = oPoint1.Y Then
      Return False
    Else
      Return True
    End If

  End Function

#End Region


#Region "Klassendeklarationen"

#Region "Parameter"

#Region "RegistryName, AppTitle"
  ''' <summary>
  ''' Default settings key and title, used by the stored-settings calls in this file.
  ''' </summary>
  Private _RegistryName As String = "GIS.GMapViewer"
  Private _AppTitle As String = "GIS"

  Private _AppType As Integer = 0
  Private _Ressourcen As New RessourcenFiles.clsRessourcen()

#End Region

#Region "Registry"

#End Region

#Region "GMapMaps / WMSServices"

#End Region

#Region "CoordSysWGS84, CoordSys, Proj"

#End Region

#Region "Proxy"

#End Region

#Region "Func, Acc"

#End Region

#Region "Factory"

  Private _FactoryClass As New clsGeometryFactory()

#End Region

#End Region


#Region "Manipulation"

#Region "MapUserRect, MapUserStartPoint, MapUserCurrentPoint, MapUserPoints, MapUserColor"

  ''' <summary>
  ''' Rechteck-Zoom-Definition
  ''' </summary>
  Private _MapUserStartPoint As New System.Drawing.Point
  Private _MapUserCurrentPoint As New System.Drawing.Point

  Private _MapUserRect As New System.Drawing.Rectangle

  Private _MapUserPoints As New List(Of PointLatLng)

  Private _MapUserColor As System.Drawing.Color = Color.Orange
  Private _MapUserDashStyle As System.Drawing.Drawing2D.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
  Private _MapUserWidth As Integer = 2

  Private _Icon_Point As New PointLatLng

#End Region

#End Region

#Region "IsInit, IsLoaded, ..."

  ''' <summary>
  ''' _IsInit is set by InitControl, and _IsInitMap by InitMap. The raster button redraws only once
  ''' _IsInitMap is set.
  ''' </summary>
  Private _IsInit As Boolean = False
  Private _IsInitMap As Boolean = False
  Private _IsSetMapPadding As Boolean = False

  Private _IsShowToolTips As Boolean = False

  ''' <summary>
  ''' Set only in InitMap, from the web check or True when the check is skipped. RefreshStatusBar
  ''' reads it for the mode upgrade and the tooltip.
  ''' </summary>
  Private _HasWebConnection As Boolean = False

  Private _MapFunction As eMapFunction = eMapFunction.Pan

  Private _IsLoaded As Boolean = False

  Private _NoBackgroundMap As Boolean = False

  Private _AllowNoBackgroundMap As Boolean = True

#End Region

#Region "Dicts / Overlays / Lists"

  ''' <summary>
  ''' Key ist der Name des Overlays.
  ''' Value ist das Overlay mit seinen Figuren
  ''' </summary>
  Private _Overlays As New Dictionary(Of String, clsGMapOverlay)

  ''' <summary>
  ''' Key sind die Namen der Ebenen / "Layers"
  ''' Value ist die (neue) Ebenenposition (Index in der Liste "_Overlays")
  ''' </summary>
  Private _LayerPositions As New Dictionary(Of String, Integer)

  ''' <summary>
  ''' InitMap compares the stored provider ID against these entries after FormatGUID_Std
  ''' normalisation.
  ''' </summary>
  Private _ExcludeGMapMaps As New List(Of String)

  Private _UpdateVisibleLayers As New List(Of String)

  Private _OverlayMaps As New Dictionary(Of String, clsWMSService)

#End Region

#End Region


#Region "Zeichenebenen"

#Region "Belegungspilz"

  ''' <summary>
  ''' Aktueller Status für die Anzeige von Fundpunkten
  ''' </summary>
  Private _FundpunktMarkerType As GMarkerGoogleType = GMarkerGoogleType.green

  ''' <summary>
  ''' Flurstücks-Nummer für die Anzeige, 
  ''' wenn Anlage direkt mit Koordinaten angezeigt wird
  ''' </summary>
  Private _PlaceName As String = ""

#End Region

  Private _Last_Position_MouseDown As New PointLatLng

#End Region


#Region "Fundpunkt"

  Private _Fundpunkt_X As Double = 0.0
  Private _Fundpunkt_Y As Double = 0.0

#End Region

#Region "Zoom"

#Region "Kach_Width, Kach_Height, MousePoint_X, MousePoint_Y, ZoomMultiply"

#Region "Bingmaps"
#End Region

#End Region

#End Region

#Region "ZeichenModus"


#End Region

#Region "RasterButton"


#End Region

#Region "IsShowXXXX"

  Private _IsShowButtonZoomToGeometries As Boolean = True
  Private _IsShowButtonZoomToFundpunkt As Boolean = True
  Private _IsShowButtonDrawPolygonFill As Boolean = True
  Private _IsShowButtonVectorVisible As Boolean = True
  Private _IsShowButtonSelectItems As Boolean = False

#End Region

  ''' <summary>
  ''' InitMap copies this into GMapControl.LevelsKeepInMemmory.
  ''' </summary>
  Private _LevelsKeepInMemmory As Integer = 1

#Region "BingMapsApiKe, GoogleMapsApiKe"

  Private _BingMapsApiKey As String = ""

#Region "HereMapsApiKey, HereMapsAppID, HereMapsAppCode"

  Private _HereMapAppID As String = ""
  Private _HereMapAppCode As String = ""


#End Region

#End Region

#Region "No_check_WebConnection, No_Cache_Used, ShowMapNotAviableImage"

  ''' <summary>
  ''' When True, InitMap skips the web check and assumes a connection, and the status tooltip
  ''' reports that no check was done.
  ''' </summary>
  Private _IsNoCheckWebConnection As Boolean = False

  ''' <summary>
  ''' WebTileCache wird nicht geladen / benutzt
  ''' </summary>
  Private _IsCacheUsed As Boolean = True

  ''' <summary>
  ''' Wenn X-Kacheln nicht aufrufbar sind, wird ein X 
  ''' gesetzt.
  ''' Kann mit dieser Konfiguration abgestellt werden.
  ''' </summary>
  Private _IsShowNoMapImage As Boolean = True

#End Region

#Region "TileServerCacheCache / FileCacheFolder / ServerCacheConnectionString/Error"


  ''' <summary>
  ''' RefreshStatusBar appends the TileDBv3 data file name to this folder for the file-cache
  ''' tooltip.
  ''' </summary>
  Private _FileCacheFolder As String = ""

  ''' <summary>
  ''' Speichert die ConnectionString für den Server-Kacheln-Cache
  ''' Wenn leer: Server-Kacheln-Cache wird nicht verwendet
  ''' </summary>
  Private _ServerCacheConnectionString As String = ""
  ''' <summary>
  ''' A non-empty value gives the database status label an error icon with this text when a
  ''' file-based cache is active.
  ''' </summary>
  Private _ServerCacheConnectionError As String = ""

#End Region

#Region "RasterType"

  Private _RasterType As clsFunctions.eRasterType = clsFunctions.eRasterType.None

#End Region

  Private _YandexEnabled As Boolean = False

End Class
