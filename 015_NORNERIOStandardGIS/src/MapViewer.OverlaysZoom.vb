' Manages the map layers shown by the viewer, the single findspot marker, zooming and the
' background and overlay menus. Overlays are kept in _Overlays under trimmed lower-case keys, and
' each one adds two layers to MapControl.Ebenen: its main layer and its center layer. Every
' reordering is done by building a list of keys and handing it to CheckLayerPositions, which
' rebuilds the layer stack and then keeps the findspot and selection layers on top. The zoom
' methods all end in SetMapPadding and, except for ZoomToFundpunkt, in DienstwahlAnstossen, and
' each method except ZoomToFundpunkt does nothing until _IsLoaded is set. The background and
' overlay menus are rebuilt from Maps and WMSServices.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Provider
Imports NORNERIO.Standard.WebTile.Steuerung
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries

Partial Public Class MapViewer
    Inherits XtraUserControl

    ''' <summary>
    ''' True as soon as any layer other than OverlayFundpunkt holds a line, marker or polygon, so a
    ''' map that shows only the findspot counts as having no geometries.
    ''' </summary>
    Public ReadOnly Property HasGeometries As Boolean
        Get
            Dim i As Integer

            For i = 0 To MapControl.Ebenen.Count - 1
                If MapControl.Ebenen(i) Is OverlayFundpunkt Then Continue For
                If MapControl.Ebenen(i).Linienzuege.Count > 0 Then Return True
                If MapControl.Ebenen(i).Markierungen.Count > 0 Then Return True
                If MapControl.Ebenen(i).Vielecke.Count > 0 Then Return True
            Next

            Return False
        End Get
    End Property
    Public ReadOnly Property HasFundpunkt As Boolean
        Get
            ' Reads _OverlayFindspot, not OverlayFundpunkt, and is False until that layer exists.
            If _OverlayFindspot Is Nothing Then Return False
            If _OverlayFindspot.Markierungen.Count > 0 Then Return True
            Return False
        End Get
    End Property
    Public Property FundpunktName As String
        Get
            Return _PlaceName
        End Get
        Set(value As String)
            ' Only stores the trimmed name; the marker's tooltip changes on the next
            ' RefreshFundpunkt, for example through SetFundpunkt or FundpunktMarkerType.
            _PlaceName = value.Trim
        End Set
    End Property
    Public Property FundpunktMarkerType As Nadelart
        Get
            Return _FundpunktMarkerType
        End Get
        Set(value As Nadelart)
            _FundpunktMarkerType = value
            ' Rebuilds the marker at once so the new pin type shows without moving the point.
            RefreshFundpunkt()
        End Set
    End Property
    Public ReadOnly Property IsInitMap As Boolean
        Get
            Return _IsInitMap
        End Get
    End Property
    Public Property ToolBarVisible As Boolean
        Get
            Return _ToolBarVisible
        End Get
        Set(value As Boolean)
            _ToolBarVisible = value
            ' The value is stored even while the toolbar does not yet exist.
            If _ToolBar IsNot Nothing Then _ToolBar.Visible = value
        End Set
    End Property
    Public Property StatusBarVisible As Boolean
        Get
            Return _StatusBarVisible
        End Get
        Set(value As Boolean)
            _StatusBarVisible = value
            If _StatusBar IsNot Nothing Then _StatusBar.Visible = value
        End Set
    End Property
    Public ReadOnly Property MapProvider As WebTileProvider
        Get
            Return MapControl.Dienst
        End Get
    End Property
    Public ReadOnly Property Image As Image
        Get
            ' Processes pending window messages first so the snapshot includes drawing that is
            ' still queued.
            Application.DoEvents()
            If MapControl.Visible Then
                Return MapControl.AlsBild()
            Else
                Return MapControl.AlsBild()
            End If
        End Get
    End Property
    Public ReadOnly Property Overlays As List(Of clsMapOverlay)
        Get
            ' Builds a new list on every call, ordered by the dictionary's key enumeration rather
            ' than by the drawing order of the layers.
            Dim lOverlays As New List(Of clsMapOverlay)
            For Each Key As String In _Overlays.Keys
                lOverlays.Add(Overlay(Key))
            Next
            Return lOverlays
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the findspot layer from _Fundpunkt_X/_Fundpunkt_Y, so the layer never holds more
    ''' than one marker.
    ''' </summary>
    Private Sub RefreshFundpunkt()
        Dim Markierung As Markierung

        OverlayFundpunkt.Markierungen.Clear()
        ' Comparing a Double with Nothing compares it with 0, so only the point (0,0) counts as
        ' unset and leaves the layer empty; a point such as (0, 51.2) is still drawn.
        If _Fundpunkt_X = Nothing AndAlso _Fundpunkt_Y = Nothing Then Exit Sub
        ' PunktLatLng takes latitude first, so Y is passed before X. The tooltip shows _PlaceName
        ' when the mouse is over the marker.
        Markierung = New Markierung(New PunktLatLng(_Fundpunkt_Y, _Fundpunkt_X), _FundpunktMarkerType) With {.HinweisZeigen = HinweisArt.OberesMouseEvent, .Hinweis = _PlaceName}
        OverlayFundpunkt.Markierungen.Add(Markierung)
        ' Skipped by the early exit above, which is why ClearFundpunkt calls RefreshButtons
        ' itself.
        RefreshButtons()

    End Sub
    ''' <summary>
    ''' X is the WGS84 longitude and Y the latitude; the marker is rebuilt at once.
    ''' </summary>
    Public Sub SetFundpunkt(xWGS84 As Double, yWGS84 As Double)
        _Fundpunkt_X = xWGS84
        _Fundpunkt_Y = yWGS84

        RefreshFundpunkt()

    End Sub
    Public Sub ClearFundpunkt()
        ' Sets both coordinates to 0, the value RefreshFundpunkt and GetGeometryZoomExtent treat
        ' as no findspot.
        _Fundpunkt_X = Nothing
        _Fundpunkt_Y = Nothing

        RefreshFundpunkt()
        RefreshButtons()

    End Sub
    ''' <summary>
    ''' Rebuilds the stack so the keys' order becomes the layer order: each overlay's main layer and
    ''' then its center layer go to positions 0,1, then 2,3, and so on. With keys [a,b] the result
    ''' is a, a-center, b, b-center, followed by any layers that were not moved.
    ''' </summary>
    Private Sub CheckLayerPositions(oPositionKeys As List(Of String))
        Dim iPos As Integer = 0
        Dim oOverlay As clsMapOverlay

        For Each LayerKey As String In oPositionKeys
            oOverlay = Overlay(LayerKey)
            ' Overlays that lack either layer are skipped and take no position, so the following
            ' overlays move down to close the gap.
            If oOverlay.Overlay Is Nothing Then Continue For
            If oOverlay.OverlayCenter Is Nothing Then Continue For
            MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(oOverlay.Overlay), iPos)
            iPos += 1
            Me.MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(oOverlay.OverlayCenter), iPos)
            iPos += 1
        Next


        ' Findspot and then selection are moved to the last index, so the selection ends up above
        ' the findspot and both stay above every overlay.
        If _OverlayFindspot IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlayFindspot) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlayFindspot), MapControl.Ebenen.Count - 1)
        End If
        If _OverlaySelection IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlaySelection) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlaySelection), MapControl.Ebenen.Count - 1)
        End If

    End Sub
    ''' <summary>
    ''' Puts the overlay at NewIndex in the position list. Values outside the range are clamped, so
    ''' 99 on three overlays becomes 2 and -1 becomes 0.
    ''' </summary>
    Public Sub MoveLayer(Key As String, NewIndex As Integer)
        Dim ltmpKey As List(Of String)
        Dim iTmp As Integer

        ' Unknown keys are ignored. Keys are compared trimmed and in lower case, as they are
        ' stored by CreateOverlay.
        If _Overlays.ContainsKey(Key.Trim.ToLower) = False Then Exit Sub
        ' The findspot and selection layers are pushed to the top before the key list is read.
        If _OverlayFindspot IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlayFindspot) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlayFindspot), MapControl.Ebenen.Count - 1)
        End If
        If _OverlaySelection IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlaySelection) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlaySelection), MapControl.Ebenen.Count - 1)
        End If

        ltmpKey = OverlayPositionKeys
        If NewIndex >= ltmpKey.Count Then
            NewIndex = ltmpKey.Count - 1
        End If
        If NewIndex < 0 Then NewIndex = 0

        iTmp = ltmpKey.IndexOf(Key.Trim.ToLower)
        ' The key is removed before it is inserted, so NewIndex refers to the list without it.
        ltmpKey.RemoveAt(iTmp)
        ltmpKey.Insert(NewIndex, Key.Trim.ToLower)
        CheckLayerPositions(ltmpKey)

    End Sub
    ''' <summary>
    ''' Moves an overlay by one step or to either end of the position list; index 0 is the lowest
    ''' position, as CheckLayerPositions shows.
    ''' </summary>
    Public Sub MoveLayer(Key As String, Direction As clsFunctions.eMoveLayer)
        Dim iTmp As Integer
        Dim ltmpKey As List(Of String)
        Dim ltmpKeyNew As New List(Of String)

        If _Overlays.ContainsKey(Key.Trim.ToLower) = False Then Exit Sub
        If _OverlayFindspot IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlayFindspot) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlayFindspot), MapControl.Ebenen.Count - 1)
        End If
        If _OverlaySelection IsNot Nothing Then
            If MapControl.Ebenen.IndexOf(_OverlaySelection) > -1 Then MapControl.Ebenen.Verschiebe(MapControl.Ebenen.IndexOf(_OverlaySelection), MapControl.Ebenen.Count - 1)
        End If

        ltmpKey = OverlayPositionKeys
        Select Case Direction
            Case clsFunctions.eMoveLayer.Bottom
                ' Putting the key first places it at position 0, the lowest layer.
                ltmpKeyNew.Add(Key.Trim.ToLower)
                For Each sTemp As String In ltmpKey
                    If sTemp.Trim.ToLower = Key.Trim.ToLower Then Continue For
                    ltmpKeyNew.Add(sTemp)
                Next
                CheckLayerPositions(ltmpKeyNew)

            Case clsFunctions.eMoveLayer.Top
                For Each sTemp As String In ltmpKey
                    If sTemp.Trim.ToLower = Key.Trim.ToLower Then Continue For
                    ltmpKeyNew.Add(sTemp)
                Next
                ' Putting the key last gives it the highest position among the overlays.
                ltmpKeyNew.Add(Key.Trim.ToLower)
                CheckLayerPositions(ltmpKeyNew)

            Case clsFunctions.eMoveLayer.Down
                ' Moves one step toward index 0 and does nothing if the overlay is already there.
                ' With [a,b,c], moving c gives [a,c,b].
                iTmp = ltmpKey.IndexOf(Key.Trim.ToLower)
                If iTmp = 0 Then Exit Sub
                ltmpKey.RemoveAt(iTmp)
                iTmp -= 1
                ltmpKey.Insert(iTmp, Key.Trim.ToLower)
                CheckLayerPositions(ltmpKey)

            Case clsFunctions.eMoveLayer.Up
                iTmp = ltmpKey.IndexOf(Key.Trim.ToLower)
                ' Moves one step toward the end and does nothing if the overlay is already last.
                ' With [a,b,c], moving a gives [b,a,c].
                If iTmp = ltmpKey.Count - 1 Then Exit Sub
                ltmpKey.RemoveAt(iTmp)
                iTmp += 1
                ltmpKey.Insert(iTmp, Key.Trim.ToLower)
                CheckLayerPositions(ltmpKey)

        End Select


    End Sub
    ''' <summary>
    ''' Centers on the findspot only when its layer holds exactly one marker; otherwise only the
    ''' padding refresh below runs.
    ''' </summary>
    Public Sub ZoomToFundpunkt()
        Dim iTmp As Integer

        If OverlayFundpunkt Is Nothing Then Exit Sub
        iTmp = MapControl.Zoom
        ' Zooms in to at least level 13 but keeps a closer view: zoom 8 becomes 13, while 16 stays
        ' 16.
        If iTmp < 13 Then iTmp = 13
        If OverlayFundpunkt.Markierungen.Count = 1 Then
            ' Position and zoom are changed inside one suspended layout so the control lays out
            ' once.
            MapControl.SuspendLayout()
            MapControl.Position = New PunktLatLng(_Fundpunkt_Y, _Fundpunkt_X)
            If MapControl.Zoom <> iTmp Then MapControl.Zoom = iTmp
            MapControl.ResumeLayout()
        End If
        SetMapPadding()

    End Sub
    ''' <summary>
    ''' Widens the right padding by one pixel and restores it, which forces Panel_Main to lay out
    ''' again. This runs once unless Force is set.
    ''' </summary>
    Public Sub SetMapPadding(Optional Force As Boolean = False)
        Dim SavePad As Padding

        If _IsSetMapPadding AndAlso Force = False Then Exit Sub
        ' While the viewer is hidden the flag stays unset, so the next call tries again.
        If Me.Visible = False Then Exit Sub

        SavePad = Panel_Main.Padding
        Panel_Main.Padding = New Padding(SavePad.Left, SavePad.Top, SavePad.Right + 1, SavePad.Bottom)
        Panel_Main.Padding = SavePad

        _IsSetMapPadding = True
    End Sub

    Public Sub ClearOverlays()
        Dim i As Integer
        ' Runs backwards so that removing a layer does not shift the indexes still to be visited.
        ' The findspot layer is kept.
        For i = MapControl.Ebenen.Count - 1 To 0 Step -1
            If MapControl.Ebenen(i) Is OverlayFundpunkt Then Continue For
            MapControl.Ebenen.Remove(MapControl.Ebenen(i))
        Next
        ' The selection layer was removed in the loop, so only the reference is dropped here.
        _OverlaySelection = Nothing

        For Each Key As String In _Overlays.Keys
            _Overlays(Key)?.Dispose()
        Next
        _Overlays?.Clear()
        _LayerPositions?.Clear()

    End Sub
    Public Sub RemoveOverlay(LayerKey As String)
        Dim oOverlay As clsMapOverlay = Nothing

        ' The key is normalized to match the dictionary, which stores keys trimmed and in lower
        ' case.
        LayerKey = LayerKey.Trim.ToLower
        If _Overlays.TryGetValue(LayerKey, oOverlay) Then
            ' Both map layers of the overlay are removed before it is disposed and unregistered.
            If oOverlay.Overlay IsNot Nothing Then MapControl.Ebenen.Remove(oOverlay.Overlay)
            If oOverlay.OverlayCenter IsNot Nothing Then MapControl.Ebenen.Remove(oOverlay.OverlayCenter)
            oOverlay.Dispose()
            _Overlays.Remove(LayerKey)
        Else
            ' A key that is not a registered overlay falls back to removing the first map layer
            ' with that name, compared the same way. Exit For ends the loop right after the
            ' removal.
            For Each Ebene As Kartenebene In MapControl.Ebenen
                If Ebene.Name.Trim.ToLower = LayerKey Then
                    MapControl.Ebenen.Remove(Ebene)
                    Exit For
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Returns the existing overlay when the key is already registered; FeatureType is then ignored
    ''' and no layers are added.
    ''' </summary>
    Public Function CreateOverlay(LayerKey As String, FeatureType As Geometrieart) As clsMapOverlay
        Dim t As clsMapOverlay

        If _Overlays.ContainsKey(LayerKey.Trim.ToLower) = False Then
            t = New clsMapOverlay(LayerKey, FeatureType)
            _Overlays.Add(LayerKey.Trim.ToLower, t)
            ' The main layer is added before the center layer, so the center layer sits above it,
            ' as CheckLayerPositions also arranges.
            MapControl.Ebenen.Add(t.Overlay)
            MapControl.Ebenen.Add(t.OverlayCenter)
        End If

        Return _Overlays(LayerKey.Trim.ToLower)
    End Function

    ''' <summary>
    ''' Returns the union of all overlay extents plus the findspot, clipped to the provider
    ''' projection's valid area, or Nothing when there is neither an overlay extent nor a findspot.
    ''' </summary>
    Private Function GetGeometryZoomExtent() As Ausdehnung
        Dim Extent As Ausdehnung = Nothing
        Dim ExtentFundPunkt As Ausdehnung = Nothing
        Dim oMapOverlay As clsMapOverlay
        Dim X1, Y1, X2, Y2 As Double
        Dim TruncExtent As Boolean = False

        For Each Key As String In _Overlays.Keys
            oMapOverlay = Overlay(Key)
            If oMapOverlay.Extent Is Nothing Then Continue For
            X1 = oMapOverlay.Extent.MinX
            Y1 = oMapOverlay.Extent.MinY
            X2 = oMapOverlay.Extent.MaxX
            Y2 = oMapOverlay.Extent.MaxY
            ' Each side is clipped on its own to the projection's valid bounds; any clipping sets
            ' TruncExtent, which later prevents the margin from being added.
            If Me.MapProvider.Projektion.Gueltig.Links > X1 Then
                X1 = Me.MapProvider.Projektion.Gueltig.Links
                TruncExtent = True
            End If
            If Me.MapProvider.Projektion.Gueltig.Rechts < X2 Then
                X2 = Me.MapProvider.Projektion.Gueltig.Rechts
                TruncExtent = True
            End If
            If Me.MapProvider.Projektion.Gueltig.Oben < Y2 Then
                Y2 = Me.MapProvider.Projektion.Gueltig.Oben
                TruncExtent = True
            End If
            If Me.MapProvider.Projektion.Gueltig.Unten > Y1 Then
                Y1 = Me.MapProvider.Projektion.Gueltig.Unten
                TruncExtent = True
            End If

            If Extent Is Nothing Then
                Extent = New Ausdehnung(X1, Y1, X2, Y2)
            Else
                Extent = Extent.Erweitere(New Ausdehnung(X1, Y1, X2, Y2))
            End If
        Next

        ' Uses the same rule as RefreshFundpunkt: the findspot counts when either coordinate is
        ' non-zero. It becomes a zero-size extent at that point.
        If _Fundpunkt_X <> Nothing OrElse _Fundpunkt_Y <> Nothing Then
            ExtentFundPunkt = New Ausdehnung(_Fundpunkt_X, _Fundpunkt_Y, _Fundpunkt_X, _Fundpunkt_Y)
        End If

        If ExtentFundPunkt IsNot Nothing Then
            If Extent IsNot Nothing Then
                ' Values are compared after rounding to 10 decimal places, so differences below
                ' that precision leave the extent unchanged.
                If Math.Round(ExtentFundPunkt.MaxX, 10) > Math.Round(Extent.MaxX, 10) Then Extent.MaxX = ExtentFundPunkt.MaxX
                If Math.Round(ExtentFundPunkt.MaxY, 10) > Math.Round(Extent.MaxY, 10) Then Extent.MaxY = ExtentFundPunkt.MaxY
                If Math.Round(ExtentFundPunkt.MinX, 10) < Math.Round(Extent.MinX, 10) Then Extent.MinX = ExtentFundPunkt.MinX
                If Math.Round(ExtentFundPunkt.MinY, 10) < Math.Round(Extent.MinY, 10) Then Extent.MinY = ExtentFundPunkt.MinY
            Else
                Extent = ExtentFundPunkt
            End If
        End If

        'Zoom draußen lassen, wenn Punkte außerhalb der Gültigkeit lagen und runden sonst zum Pixel rauf 
        If Extent IsNot Nothing Then
            ' A margin of cRectExpand is added only when width and height are both non-zero. A
            ' single point keeps zero size, so that ZoomToRect handles it as a point.
            If Extent.Breite <> Nothing AndAlso Extent.Hoehe <> Nothing Then
                If TruncExtent = False Then Extent.WeiteAuf(cRectExpand, cRectExpand)
            End If
        End If

        Return Extent

    End Function

    Public Overloads Sub Dispose()
        For Each Key As String In _Overlays.Keys
            Overlay(Key).Dispose()
        Next
        _Overlays?.Clear()
        _LayerPositions?.Clear()
        MapControl?.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub MapViewer_OverlaysDisposed(sender As Object, e As EventArgs) Handles Me.Disposed
        For Each Key As String In _Overlays.Keys
            Overlay(Key).Dispose()
        Next
        _Overlays?.Clear()
        _LayerPositions?.Clear()
    End Sub

    Public Sub ClearWMTSProvider()
        Maps.EntferneGeladene()
    End Sub

    Public Sub AddWMTSProvider(Connection As Object, XMLFilesFolderWMTS As String, XMLFilesFolderWMS As String, MapTilesFolder As String)
        Maps.AddWMTSProvider(Connection, XMLFilesFolderWMTS, MapTilesFolder, AppType)
        Maps.AddWMSProvider(Connection, XMLFilesFolderWMS)
    End Sub
    Public Sub ClearWMSServices()
        WMSServices.ClearWMSServices()
    End Sub

    Public Sub AddWMSServices(Connection As Object, XMLFilesFolder As String)
        WMSServices.AddWMSServices(Connection, XMLFilesFolder, clsWMSService.eLayerType.WMTSOverlay)
    End Sub

    ''' <summary>
    ''' Grows the given extent in place until it covers the geometry's envelope; it never shrinks.
    ''' </summary>
    Private Sub ExpandExtent(ByRef Extent As Ausdehnung, Geometry As Geometry)

        If Geometry.EnvelopeInternal.MinX < Extent.MinX Then Extent.MinX = Geometry.EnvelopeInternal.MinX
        If Geometry.EnvelopeInternal.MinY < Extent.MinY Then Extent.MinY = Geometry.EnvelopeInternal.MinY
        If Geometry.EnvelopeInternal.MaxX > Extent.MaxX Then Extent.MaxX = Geometry.EnvelopeInternal.MaxX
        If Geometry.EnvelopeInternal.MaxY > Extent.MaxY Then Extent.MaxY = Geometry.EnvelopeInternal.MaxY

    End Sub

    ''' <summary>
    ''' Tries to show the provider's whole valid area. After each failed ZoomToRect the extent is
    ''' changed by WeiteAuf(-0.1) and tried again, at most ten times, with no report if all ten
    ''' fail.
    ''' </summary>
    Public Sub ZoomToProviderExtent()
        Dim Ausdehnung As Ausdehnung
        Dim Gueltig As RechteckLatLng

        If MapControl.Dienst Is Nothing Then Exit Sub
        Gueltig = MapControl.Dienst.Gueltig
        Ausdehnung = New Ausdehnung(Gueltig.Links, Gueltig.Unten, Gueltig.Rechts, Gueltig.Oben)

        For i As Integer = 1 To 10
            If ZoomToRect(Ausdehnung) Then Exit For
            Ausdehnung.WeiteAuf(-0.1)

        Next

    End Sub
    Public Sub ZoomToGeometries()
        Dim ZoomExtent As Ausdehnung = GetGeometryZoomExtent()

        ' Nothing happens when there are no overlay extents and no findspot.
        If ZoomExtent IsNot Nothing Then ZoomToRect(ZoomExtent)

    End Sub
    Public Sub ZoomToLayer(LayerKey As String)
        Dim Extent As Ausdehnung

        ' Unknown keys and overlays without an extent are ignored.
        If Not ExistsOverlay(LayerKey) Then Exit Sub
        Extent = Overlay(LayerKey).Extent

        If Extent IsNot Nothing Then ZoomToRect(Extent)

    End Sub
    ''' <summary>
    ''' Returns False when the map is not loaded yet or when ZeigeRechteck fails;
    ''' ZoomToProviderExtent relies on this result to decide whether to retry.
    ''' </summary>
    Public Function ZoomToRect(Extent As Ausdehnung) As Boolean
        Dim Rect As RechteckLatLng

        If _IsLoaded = False Then Return False

        ' An extent with zero width or height is shown as a point at its max corner at zoom level
        ' 13 or more, and always counts as a success.
        If Extent.Breite = Nothing OrElse Extent.Hoehe = Nothing Then
            ZoomToPoint(Extent.MaxX, Extent.MaxY)
            Return True
        Else
            ' RechteckLatLng is built from the top-left corner (MaxY, MinX) plus width and height
            ' in degrees. MinX 7, MaxX 9, MinY 50, MaxY 51 gives top 51, left 7, width 2, height
            ' 1.
            Rect = New RechteckLatLng(Extent.MaxY, Extent.MinX, Extent.MaxX - Extent.MinX, Extent.MaxY - Extent.MinY)
            If MapControl.ZeigeRechteck(Rect) = False Then Return False
            If MapControl.ZeigeRechteck(Rect) = False Then Return False
            MapControl.Invalidate()
            SetMapPadding()
            DienstwahlAnstossen()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Uses the same minimum zoom of 13 as ZoomToFundpunkt and keeps a closer current zoom.
    ''' </summary>
    Public Sub ZoomToPoint(X As Double, Y As Double)
        Dim iTmp As Integer

        If _IsLoaded = False Then Exit Sub
        iTmp = MapControl.Zoom
        If iTmp < 13 Then iTmp = 13
        MapControl.SuspendLayout()
        MapControl.Position = New PunktLatLng(Y, X)
        If MapControl.Zoom <> iTmp Then MapControl.Zoom = iTmp
        MapControl.ResumeLayout()
        SetMapPadding()
        DienstwahlAnstossen()

    End Sub

    ''' <summary>
    ''' Returns the map center with longitude as X and latitude as Y.
    ''' </summary>
    Public ReadOnly Property Mittelpunkt As Coordinate
        Get
            With MapControl.Position
                Return New Coordinate(.Lng, .Lat)
            End With
        End Get
    End Property

    ''' <summary>
    ''' Sets the zoom level exactly, without a minimum, and sets it before the position, which is
    ''' the reverse of ZoomToPoint.
    ''' </summary>
    Public Sub SetzeAnsicht(X As Double, Y As Double, Zoomstufe As Integer)
        If _IsLoaded = False Then Exit Sub
        MapControl.SuspendLayout()
        If MapControl.Zoom <> Zoomstufe Then MapControl.Zoom = Zoomstufe
        MapControl.Position = New PunktLatLng(Y, X)
        MapControl.ResumeLayout()
        SetMapPadding()
        DienstwahlAnstossen()
    End Sub

    Public ReadOnly Property HintergrundKennung() As String
        Get
            ' "0" stands for no background, which is also the value ZeigeOhneHintergrund saves to
            ' the registry.
            If _NoBackgroundMap OrElse MapControl.Dienst Is Nothing Then
                Return "0"
            Else
                Return MapControl.Dienst.Kennung.ToString
            End If
        End Get
    End Property
    ''' <summary>
    ''' Füllt den Hintergrund sofern ein Dienst übergeben wurde
    ''' </summary>
    ''' <returns>Gebe die Ursache zurück, falls das setzen nicht möglich war</returns>
    Public Function SetzeHintergrund(oDienst As WebTileProvider) As String
        ' Passing Nothing switches to the map without a background and reports no error.
        If oDienst Is Nothing Then
            ZeigeOhneHintergrund()
            Return String.Empty
        Else
            NoBackgroundMap = False
            Return SetMapProvider(oDienst)
        End If
    End Function
    Private Sub ZeigeOhneHintergrund()
        ' Stores "0" as the last map type so the next start also opens without a background.
        Registry.Save34uFormSetting(AppTitle, RegistryName, "GMap_LastMapType", "0")
        NoBackgroundMap = True
        RefreshStatusBar()
        RefreshButtons()
    End Sub
    ''' <summary>
    ''' Rebuilds the overlay menu with one submenu per federal state. Service names of the form
    ''' "Category: Name" are grouped into a category submenu, and names without a separator go
    ''' straight into the state menu.
    ''' </summary>
    Private Sub InsertOverlayMaps()
        Dim MenueMap As BarSubItem = _Bars.GetSubItem(eMapMenu.Overlays)
        Dim BundeslandMenu As BarSubItem
        Dim KategorieMenu As BarSubItem = Nothing
        Dim oWMSService As clsWMSService
        Dim InsertNews As Boolean = False
        Const cSeparator As String = ":"
        Dim sKategorie As String
        Dim i As Integer

        If MenueMap Is Nothing Then Return

        _Bars.ClearSubItems(MenueMap)
        ' _OverlayMaps is rebuilt along with the menu, so it holds only services that are still
        ' listed.
        _OverlayMaps.Clear()

        For Each eBundesland As eBundeslaender In WMSServices.GetWMSBundeslandSorted
            BundeslandMenu = _Bars.AddMenuSub(MenueMap, NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(eBundesland), Nothing, "", False)
            KategorieMenu = Nothing

            For Each WMSService In WMSServices.GetWMSServiceKeysSortedByName(eBundesland)
                oWMSService = WMSServices.GetWMSServiceByKey(WMSService.Value)
                If oWMSService IsNot Nothing Then
                    sKategorie = WMSService.Key
                    i = sKategorie.IndexOf(cSeparator)
                    ' Requires i > 0, so a name that starts with the separator is listed without a
                    ' category. "Geologie: Karte 1" becomes item "Karte 1" under "Geologie".
                    If i > 0 Then
                        ' Only the last created category is compared, so one submenu per category
                        ' relies on the sorted order keeping equal categories together.
                        If KategorieMenu Is Nothing OrElse KategorieMenu.Caption <> sKategorie.Substring(0, i) Then
                            KategorieMenu = _Bars.AddMenuSub(BundeslandMenu, sKategorie.Substring(0, i), Nothing, "", False)
                        End If
                        _Bars.AddMenuCheck(KategorieMenu, sKategorie.Substring(i + 1).Trim, oWMSService.Key, AddressOf SelectOverlay, Nothing, sKategorie.Substring(i + 1).Trim, False)
                        If _OverlayMaps.ContainsKey(oWMSService.Key) = False Then _OverlayMaps.Add(oWMSService.Key, oWMSService)
                        InsertNews = True
                    Else
                        _Bars.AddMenuCheck(BundeslandMenu, WMSService.Key, oWMSService.Key, AddressOf SelectOverlay, Nothing, WMSService.Key, False)
                        If _OverlayMaps.ContainsKey(oWMSService.Key) = False Then _OverlayMaps.Add(oWMSService.Key, oWMSService)
                        InsertNews = True
                    End If
                End If
            Next
        Next

        ' The Overlays menu is shown only if at least one service was added.
        _Bars.IsVisible(eMapMenu.Overlays) = InsertNews

    End Sub
    ''' <summary>
    ''' Rebuilds the background menu with one submenu per group in display order, leaving out
    ''' ExcludeMaps; each item carries its WebTileProvider as its value.
    ''' </summary>
    Private Sub InsertMaps()
        Dim oUnterMenu As BarSubItem
        Dim MenueMap As BarSubItem = _Bars.GetSubItem(eMapMenu.MapType)

        If MenueMap Is Nothing Then Exit Sub
        _Bars.ClearSubItems(MenueMap)

        For Each Gruppe As String In Maps.GruppenInAnzeigeReihenfolge(ExcludeMaps)
            oUnterMenu = _Bars.AddMenuSub(MenueMap, Gruppe, Nothing, "", clsWebTileDienste.IstWmsGruppe(Gruppe))
            For Each Paar As KeyValuePair(Of String, WebTileProvider) In Maps.DiensteSortiert(Gruppe, ExcludeMaps)
                _Bars.AddMenuCheck(oUnterMenu, Paar.Key, Paar.Value, AddressOf SelectMapType, Nothing, Paar.Key, False)
            Next
        Next

        ' The "Kein Hintergrund" entry is added only when a map without a background is allowed.
        If _AllowNoBackgroundMap Then _Bars.AddMenuCheck(MenueMap, "Kein Hintergrund", "Kein Hintergrund", AddressOf SelectMapType, Nothing, "", True)

    End Sub
    Private Sub cboMapType_Popup()
        Dim HintergrundMenu As BarSubItem = _Bars.GetSubItem(eMapMenu.MapType)

        If HintergrundMenu Is Nothing Then Return

        ' Handlers run before the check marks are set, so any state they change is reflected in
        ' the opened menu.
        RaiseEvent ContextMenu_MapType_BeforeOpening()

        SetMapMenuChecks(HintergrundMenu.ItemLinks)
    End Sub

End Class
