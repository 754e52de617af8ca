' Selected map items are shown by copying them, in yellow, into the shared OverlaySelection
' overlay, and map tiles over an area are counted or fetched across a zoom range.
' AddSelectionByTag finds items by tag and passes each match to the AddSelection overload for its
' kind. DownloadTiles reads the class's TileCache property, so its first use can build that cache.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

' Selection and tile download of the GMap viewer, which 002 GMapViewer hands on (the WebTile
' MapViewer has the same members in MapViewer.SelectionTiles.vb).
Partial Public Class GMapViewer

    Public Sub ClearSelection()
        Me.OverlaySelection.Clear()
    End Sub

    ''' <summary>Highlights every item of the overlay whose tag equals Tag.</summary>
    Public Sub AddSelectionByTag(oOverlay As GMapOverlay, Tag As Object)
        If oOverlay Is Nothing Then Exit Sub
        ' ToList walks a snapshot, so adding to the selection overlay, even when it is oOverlay
        ' itself, does not change the collection being enumerated.
        For Each item As GMapMarker In oOverlay.Markers.ToList
            ' Object.Equals treats two Nothing values as equal, so a Nothing Tag selects every
            ' untagged item.
            If Object.Equals(item.Tag, Tag) Then Me.AddSelection(item)
        Next
        For Each item As GMapRoute In oOverlay.Routes.ToList
            If Object.Equals(item.Tag, Tag) Then Me.AddSelection(item)
        Next
        For Each item As GMapPolygon In oOverlay.Polygons.ToList
            If Object.Equals(item.Tag, Tag) Then Me.AddSelection(item)
        Next
    End Sub

    Public Sub AddSelection(oItem As GMapMarker)
        ' The original marker is left untouched; only its position, tag and tooltip are carried to
        ' the new yellow marker.
        Dim oNew As New GMarkerGoogle(oItem.Position, GMarkerGoogleType.yellow_dot) With {.Tag = oItem.Tag, .ToolTipText = oItem.ToolTipText}
        Me.OverlaySelection.Markers.Add(oNew)
    End Sub

    Public Sub AddSelection(oItem As GMapRoute)
        Dim oNew As New GMapRoute(oItem.Points, oItem.Name) With {.Tag = oItem.Tag}
        oNew.Stroke = New Drawing.Pen(Drawing.Color.Yellow, oItem.Stroke.Width)
        Me.OverlaySelection.Routes.Add(oNew)
    End Sub

    Public Sub AddSelection(oItem As GMapPolygon)
        Dim oNew As New GMapPolygon(oItem.Points, oItem.Name) With {.Tag = oItem.Tag}
        oNew.Stroke = New Drawing.Pen(Drawing.Color.Yellow, oItem.Stroke.Width)
        ' Alpha 64 of 255 makes the fill about a quarter opaque, so the map stays visible beneath
        ' it.
        oNew.Fill = New Drawing.SolidBrush(Drawing.Color.FromArgb(64, Drawing.Color.Yellow))
        For Each oHole As GMapPolygonHole In oItem.Holes
            oNew.AddNormalHole(oHole)
        Next
        Me.OverlaySelection.Polygons.Add(oNew)
    End Sub

    ''' <summary>Number of tiles from the provider's MinZoom up to nMaxZoom that cover oExtent.</summary>
    Public Function GetTileDownloadCount(oExtent As RectLatLng, nMaxZoom As Integer, Optional oProvider As GMapProvider = Nothing) As Long
        If oProvider Is Nothing Then oProvider = Me.GMapControl.MapProvider
        If oProvider Is Nothing Then Return 0
        Dim nAnzahl As Long = 0
        ' The zoom range is inclusive. For example, 2 tiles at MinZoom 1 and 6 at zoom 2 give 8
        ' for nMaxZoom 2. If nMaxZoom is below MinZoom, the result is 0.
        For i As Integer = oProvider.MinZoom To nMaxZoom
            nAnzahl += oProvider.Projection.GetAreaTileList(oExtent, i, 0).Count
        Next
        Return nAnzahl
    End Function

    ''' <summary>Loads the tiles of oExtent up to nMaxZoom into the tile cache; returns how many were loaded.</summary>
    Public Function DownloadTiles(oExtent As RectLatLng, nMaxZoom As Integer, Optional oProvider As GMapProvider = Nothing, Optional bSkipExisting As Boolean = True, Optional oProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing) As Long
        If oProvider Is Nothing Then oProvider = Me.GMapControl.MapProvider
        If oProvider Is Nothing Then Return 0
        Dim oCache As PureImageCache = Me.TileCache
        Dim nLoaded As Long = 0
        Dim ex As Exception = Nothing

        For i As Integer = oProvider.MinZoom To nMaxZoom
            If oProgress IsNot Nothing Then
                ' Cancel is checked once per level and once per tile. The inner Exit For leaves
                ' only the tile loop, and this check then ends the outer one.
                If oProgress.IsCancelClicked Then Exit For
                oProgress.InfoText = "Zoomstufe " & i & " von " & nMaxZoom
            End If
            For Each oTile As GPoint In oProvider.Projection.GetAreaTileList(oExtent, i, 0)
                If oProgress IsNot Nothing AndAlso oProgress.IsCancelClicked Then Exit For
                ' Tiles found in the cache are skipped and not counted. Without a cache, every
                ' tile is fetched.
                If bSkipExisting AndAlso oCache IsNot Nothing AndAlso oCache.GetImageFromCache(oProvider.DbId, oTile, i) IsNot Nothing Then Continue For
                ' Only images that arrive are counted, and each one is disposed because only the
                ' count is kept.
                Using oImg As PureImage = GMaps.Instance.GetImageFrom(oProvider, oTile, i, ex)
                    If oImg IsNot Nothing Then nLoaded += 1
                End Using
            Next
        Next
        Return nLoaded
    End Function

End Class
