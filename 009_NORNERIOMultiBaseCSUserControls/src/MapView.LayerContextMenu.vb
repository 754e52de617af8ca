' Builds the map's right-click menu and carries out its commands: copying the clicked position as
' WKT, opening or locating the observation under the pointer, reloading or saving the map, adding
' geodata or WKT geometry, and downloading, inspecting or reloading web map tiles. Each menu entry
' gets one of the integer constants, and Menu_Clicked reads the number back from the clicked
' item's Tag to pick the action. The same partial class also manages per-layer label settings,
' draws 16x16 layer icons, moves layers, toggles the place-search panel and records observation
' GUIDs per layer. It adds point and geometry features in WGS84 (SRID 4326) and preloads species
' records in batches, so that tooltips can read species names from the loaded species data.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Provider
Imports NORNERIO.Standard.GIS.MapViewer
Imports NORNERIO.Standard.Controls
Imports System.Net
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite

Partial Public Class MapView
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Command IDs for the context menu. Menu_Clicked compares the numeric Tag of the clicked item
    ''' against these values, so each value must stay unique. The separator IDs are passed only to
    ''' TrennerSetzen.
    ''' </summary>
    Private Const cMenu_Add_Geodaten As Integer = 1000
    Private Const cMenu_Show_Beobachtung As Integer = 1001
    Private Const cMenu_Show_InMap As Integer = 1003
    Private Const cMenu_Copy_Coords As Integer = 1004
    Private Const cMenu_SaveMap As Integer = 1007
    Private Const cMenu_Add_Geodaten_Seperator As Integer = 1013
    Private Const cMenu_Copy_Coords_Seperator As Integer = 1014
    Private Const cMenu_ReloadMap As Integer = 1016
    Private Const cMenu_Add_WKT As Integer = 1017
    Private Const cMenu_DownloadTiles As Integer = 1018
    Private Const cMenu_DownloadTiles_Seperator As Integer = 1019
    Private Const cMenu_ShowTileUrl As Integer = 1020
    Private Const cMenu_ReloadTile As Integer = 1021

    ''' <summary>
    ''' Entries and separators are created in display order, so the sequence of calls here sets the
    ''' order of the menu. Every entry is wired to the same Menu_Clicked handler, which tells the
    ''' commands apart by their ID.
    ''' </summary>
    Private Sub Create_ContextMenu()
        _Menue = New Standard.DevEx.clsContextMenu()
        _ContextMenu = _Menue.MenueAnlegen(MapViewer)

        _Menue.EintragAnlegen(_ContextMenu, cMenu_Copy_Coords, "Koordinate kopieren (WKT)", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LibellenposKopieren), "Kopiert die Koordinate an der aktuellen Maus-Position als WKT in die Zwischenablage.", AddressOf Me.Menu_Clicked)
        _Menue.TrennerSetzen(cMenu_Copy_Coords_Seperator)

        _Menue.EintragAnlegen(_ContextMenu, cMenu_Add_Geodaten, "Geodaten hinzufügen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MapLayerPlus), "Fügt Shape-Dateien, GeoPackages, GPX- und KML-Dateien als Kartenlayer hinzu. Die Dateien lassen sich auch auf die Karte ziehen.", AddressOf Me.Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Add_WKT, "Geometrie hinzufügen (WKT)", Nothing, "Fügt eine Geometrie aus einem WKT-Text (WGS84) als Kartenlayer hinzu.", AddressOf Me.Menu_Clicked)
        _Menue.TrennerSetzen(cMenu_Add_Geodaten_Seperator)

        _Menue.EintragAnlegen(_ContextMenu, cMenu_Show_Beobachtung, "Beobachtung anzeigen", Nothing, "Öffnet die Beobachtung unter dem Mauszeiger.", AddressOf Me.Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_Show_InMap, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LupeKarte), "Zeigt den Fundpunkt der Beobachtung unter dem Mauszeiger im Kartenfenster.", AddressOf Me.Menu_Clicked)

        ' This separator is given 0 rather than one of the named separator constants.
        _Menue.TrennerSetzen(0)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_ReloadMap, "Karte neu laden", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Neu), "Lädt die Kartenkacheln des Ausschnitts neu vom Kartendienst.", AddressOf Me.Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_SaveMap, "Kartenbild speichern", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Bild), "Speichert den sichtbaren Kartenausschnitt als Bild.", AddressOf Me.Menu_Clicked)

        _Menue.TrennerSetzen(cMenu_DownloadTiles_Seperator)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_DownloadTiles, "Kartenkacheln in Cache laden", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BilderRahmenHerunterladen), "Kartenkacheln für den aktuellen Kartenausschnitt herunterladen und im Cache speichern.", AddressOf Me.Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_ShowTileUrl, "Karten-URL anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.LibellenposKopieren), "Zeigt die Adresse, unter der die Karte an der aktuellen Maus-Position abgerufen wurde - bei WMS-Diensten samt dem Ablauf der Dienstwahl.", AddressOf Me.Menu_Clicked)
        _Menue.EintragAnlegen(_ContextMenu, cMenu_ReloadTile, "Kachel neu laden", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Neu), "Lädt die Kartenkachel an der aktuellen Maus-Position neu vom Kartendienst und ersetzt sie im Cache.", AddressOf Me.Menu_Clicked)
    End Sub
#Region "Layerfeatures"
    ''' <summary>
    ''' Labels are turned on only once the overlay has a label field. If none is set yet, the user
    ''' is asked to pick one first.
    ''' </summary>
    Public Sub Add_LabelFeatures(LayerKey As String)
        If LayerKey.Trim() = "" Then Exit Sub
        If IstDatenlayer(LayerKey) Then Exit Sub
        ' When no field is chosen, the selection dialog opens. The field is checked again
        ' afterwards, because the user may cancel or the layer may offer no fields. In either case
        ' labels stay off.
        If MapViewer.Overlay(LayerKey).LabelField.Trim() = "" Then
            Set_LabelFieldFeatures(LayerKey)
        End If

        If MapViewer.Overlay(LayerKey).LabelField.Trim() = "" Then Exit Sub

        MapViewer.Overlay(LayerKey).IsLabelFeatures = True
    End Sub

    ''' <summary>
    ''' Opens the label dialog, pre-filled from the overlay's current field, font and colour, and
    ''' writes the user's choices back to the overlay. Nothing changes unless the dialog closes with
    ''' OK.
    ''' </summary>
    Public Sub Set_LabelFieldFeatures(LayerKey As String)
        If LayerKey.Trim() = "" Then Exit Sub
        If IstDatenlayer(LayerKey) Then Exit Sub

        Dim oMapOverlay As clsMapOverlay
        Dim LabelFields As List(Of String)

        oMapOverlay = MapViewer.Overlay(LayerKey)
        ' An overlay whose LayerKey is blank is treated as not found, and the method stops.
        If oMapOverlay.LayerKey.Trim() = "" Then Exit Sub

        LabelFields = oMapOverlay.LabelDataFields
        ' With no selectable fields the user only gets a warning, and the overlay stays untouched.
        If LabelFields.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Me, "Keine Beschriftungsfelder", "Der aktuelle Layer enthält keine auswählbaren Beschriftungsfelder.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            Using oForm As New DevEx.frmBeschriftung()
                Dim LabelField As String

                oForm.Felder = LabelFields

                LabelField = oMapOverlay.LabelField.Trim()
                ' The current field is preselected only if it is still among the offered fields.
                ' Otherwise the first field is preselected, which is safe because the list has at
                ' least one entry here.
                If LabelField <> "" AndAlso LabelFields.Contains(LabelField) Then
                    oForm.Feld = LabelField
                Else
                    oForm.Feld = LabelFields(0)
                End If

                oForm.Schriftart = oMapOverlay.LabelFont.Name
                oForm.Schriftgroesse = oMapOverlay.LabelFont.SizeInPoints
                oForm.Schriftfarbe = oMapOverlay.LabelColor

                If oForm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

                ' An empty selection keeps the previous LabelField.
                If oForm.Feld <> "" Then oMapOverlay.LabelField = oForm.Feld

                ' The new font takes its name and point size from the dialog but keeps the style
                ' (bold, italic, and so on) of the old label font.
                Using oFont As New Font(oForm.Schriftart, oForm.Schriftgroesse, oMapOverlay.LabelFont.Style, GraphicsUnit.Point)
                    oMapOverlay.LabelFont = oFont
                End Using
                oMapOverlay.LabelColor = oForm.Schriftfarbe

            End Using

        End If
    End Sub

    ''' <summary>
    ''' Only switches labels off. LabelField stays set, so a later Add_LabelFeatures turns labels
    ''' back on without opening the dialog again.
    ''' </summary>
    Public Sub Remove_LabelFeatures(LayerKey As String)
        If LayerKey.Trim() = "" Then Exit Sub
        MapViewer.Overlay(LayerKey).IsLabelFeatures = False
    End Sub

#End Region

#Region "Panels sichtbar machen"
    ''' <summary>
    ''' Panel1 is shown by setting visibility to Both and hidden by showing only Panel2. The
    ''' assignment is skipped when the state already matches.
    ''' </summary>
    Private Sub SetPanel1Visible(oSplitter As SplitContainerControl, bVisible As Boolean)
        Dim PanelVisibilty As SplitPanelVisibility

        If bVisible Then PanelVisibilty = SplitPanelVisibility.Both Else PanelVisibilty = SplitPanelVisibility.Panel2
        If oSplitter.PanelVisibility = PanelVisibilty Then Exit Sub
        oSplitter.PanelVisibility = PanelVisibilty
    End Sub

    ''' <summary>
    ''' Treats Panel1 as visible only when both panels show.
    ''' </summary>
    Private Function IsPanel1Visible(oSplitter As SplitContainerControl) As Boolean
        Return oSplitter.PanelVisibility = SplitPanelVisibility.Both
    End Function
#End Region

#Region "Suchergebnis-Liste"

#End Region

    Private Sub SearchPlaces_CloseSearch() Handles SearchPlaces.CloseSearch
        IsSearchPlacesVisible = False
    End Sub

    Private Sub SearchPlaces_OrtSelect(xWGS84 As Double, yWGS84 As Double) Handles SearchPlaces.OrtSelect
        MapViewer.ZoomToPoint(xWGS84, yWGS84)
    End Sub

#Region "Layereigenschaften"
    ''' <summary>
    ''' The place-search panel is Panel1 of SplitContainerOrtssuche, so its visibility is read from
    ''' the splitter rather than stored in a separate field.
    ''' </summary>
    Public Property IsSearchPlacesVisible() As Boolean
        Get
            Return IsPanel1Visible(SplitContainerOrtssuche)
        End Get
        Set(value As Boolean)
            ' Setting the current value again returns early. It neither reloads the search data
            ' nor raises RefreshButtons.
            If value = IsSearchPlacesVisible Then Exit Property

            If value Then
                ' SearchPlaces anzeigen
                Dim oCursorOrg As Cursor
                Dim oCursorOrgMapViewer As Cursor

                ' Both cursors are saved before LoadData and restored after the panel is shown, so
                ' the wait cursor covers the data load.
                oCursorOrg = Me.Cursor
                oCursorOrgMapViewer = MapViewer.Cursor
                Me.Cursor = Cursors.WaitCursor
                MapViewer.Cursor = Cursors.WaitCursor
                SearchPlaces.LoadData()

                SetPanel1Visible(SplitContainerOrtssuche, True)
                Me.Cursor = oCursorOrg
                MapViewer.Cursor = oCursorOrgMapViewer
            Else
                SetPanel1Visible(SplitContainerOrtssuche, False)
            End If
            RaiseEvent RefreshButtons()
        End Set
    End Property

    ''' <summary>
    ''' Returns a 16x16 icon for a layer's geometry type. Point layers use the overlay's own symbol,
    ''' while line and polygon layers are drawn from the layer's colours. Any other type yields
    ''' Nothing.
    ''' </summary>
    Private Function GetLayerImage(LayerKey As String) As Image
        Dim oImage As Image
        Dim oBitmap As Bitmap
        Dim oColor As Color

        Select Case MapViewer.OverlayGeometryType(LayerKey)
            Case eGeometrieTypes.None
                Return _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MapLayer)
            Case eGeometrieTypes.Points
                oImage = MapViewer.Overlay(LayerKey).Image
                If oImage Is Nothing Then oImage = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PDFInhaltstext)
                ' The point symbol is scaled into a 12x12 box at offset (3,2) inside the 16x16
                ' bitmap, leaving a small margin.
                oBitmap = New Bitmap(16, 16)
                Using oGraphic As Graphics = Graphics.FromImage(oBitmap)
                    oGraphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    If Not oImage Is Nothing Then oGraphic.DrawImage(oImage, 3, 2, 12, 12)
                End Using

                If Not oImage Is Nothing Then oImage.Dispose()
                Return oBitmap
            Case eGeometrieTypes.Lines
                oBitmap = New Bitmap(16, 16)
                Using oGraphic As Graphics = Graphics.FromImage(oBitmap)
                    Using oPen As Pen = New Pen(LayerProperties(LayerKey).LineColor, 3)
                        oGraphic.Clear(Color.White)
                        ' Three 3-pixel segments form a zigzag through (1,11), (6,4), (9,11) and
                        ' (15,4) on a white background.
                        oGraphic.DrawLine(oPen, New Drawing.Point(1, 11), New Drawing.Point(6, 4))
                        oGraphic.DrawLine(oPen, New Drawing.Point(6, 4), New Drawing.Point(9, 11))
                        oGraphic.DrawLine(oPen, New Drawing.Point(9, 11), New Drawing.Point(15, 4))
                    End Using
                End Using
                Return oBitmap

            Case eGeometrieTypes.Polygons
                oBitmap = New Bitmap(16, 16)
                ' Transparenz is a percentage and is turned into an alpha value. At 100 or more
                ' the fill is fully transparent, at 0 or less it is opaque. Example: Transparenz
                ' 40 gives alpha 255 - CInt(255 * 0.4) = 255 - 102 = 153.
                If LayerProperties(LayerKey).Transparenz >= 100 Then
                    oColor = Color.FromArgb(0, LayerProperties(LayerKey).FillColor)
                ElseIf LayerProperties(LayerKey).Transparenz <= 0 Then
                    oColor = Color.FromArgb(255, LayerProperties(LayerKey).FillColor)
                Else
                    oColor = Color.FromArgb(255 - CInt(255 * (LayerProperties(LayerKey).Transparenz / 100)), LayerProperties(LayerKey).FillColor)
                End If

                Using oGraphic As Graphics = Graphics.FromImage(oBitmap)
                    Using oBrush As SolidBrush = New SolidBrush(oColor)
                        Using oPen As Pen = New Pen(LayerProperties(LayerKey).LineColor, 2)
                            oGraphic.Clear(Color.Transparent)
                            ' The filled rectangle and its outline share the same 14x12 bounds at
                            ' (1,2), so the line colour frames the fill.
                            oGraphic.FillRectangle(oBrush, 1, 2, 14, 12)
                            oGraphic.DrawRectangle(oPen, 1, 2, 14, 12)
                        End Using
                    End Using
                End Using
                Return oBitmap
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Verschiebe den Layer in der Liste.
    ''' </summary>
    Public Sub SetLayerPositionIndex(LayerKey As String, NewPositionIndex As Integer)
        Dim iAnzahl As Integer

        ' The requested index is clamped to the range 0 to Overlays.Count - 1 before moving.
        ' Example: with 5 overlays, index 9 becomes 4 and -2 becomes 0.
        If IstDatenlayer(LayerKey) Then Exit Sub

        iAnzahl = MapViewer.Overlays.Count

        If NewPositionIndex > iAnzahl - 1 Then
            NewPositionIndex = iAnzahl - 1
        End If

        If NewPositionIndex < 0 Then
            NewPositionIndex = 0
        End If

        MapViewer.MoveLayer(LayerKey, NewPositionIndex)
        ' MapRefreshed is raised after each move, including when the clamped index equals the
        ' current position.
        RaiseEvent MapRefreshed()
    End Sub

    ''' <summary>
    ''' Shows the properties dialog for one layer. The dialog object is created on first use and
    ''' then reused, with only its LayerPropertiesMap replaced.
    ''' </summary>
    Public Sub ShowLayerProperties(LayerKey As String)
        If LayerKey.Trim() = "" Then Exit Sub
        If IstDatenlayer(LayerKey) Then Exit Sub

        If _frmLayerPropertys Is Nothing Then
            _frmLayerPropertys = New DevEx.frmMapLayerProperties(LayerProperties(LayerKey))
        Else
            _frmLayerPropertys.LayerPropertiesMap = LayerProperties(LayerKey)
        End If

        ' The map is redrawn and MapRefreshed raised only when the dialog is confirmed with OK.
        If _frmLayerPropertys.ShowDialog(Me) = DialogResult.OK Then
            MapViewer.RefreshMap(False, False)
            RaiseEvent MapRefreshed()
        End If
    End Sub

    Public Sub SetMapProvider(oProvider As WebTileProvider)
        MapViewer.SetMapProvider(oProvider)
    End Sub
#End Region

    ''' <summary>
    ''' Shared handler for every context menu entry. Senders that are not a DXMenuItem, and items
    ''' whose Tag is not numeric, are ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim MenuItem As DXMenuItem
        Dim ID As Integer

        MenuItem = TryCast(sender, DXMenuItem)
        If MenuItem Is Nothing Then Exit Sub
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(MenuItem.Tag) Then Exit Sub
        ID = CInt(MenuItem.Tag)

        Select Case ID
            Case cMenu_Show_Beobachtung
                If LetztesObjektIstGUID() Then
                    ' The observation is identified by the GUID stored as the tag of the last item
                    ' hit on the map.
                    RaiseEvent ShowBeobachtung(MapViewer.LastItemTag.ToString())
                End If
            Case cMenu_Copy_Coords
                Dim oPosition As PunktLatLng
                Dim strPosition As String

                ' Builds WKT in longitude-latitude order using the invariant culture, so the
                ' decimal separator is always a point. Example: POINT(8.5 53.1). Under a German
                ' culture it would be 8,5, which breaks the WKT.
                oPosition = MapViewer.LastPositionMouseDown
                strPosition = "POINT(" & oPosition.Lng.ToString(System.Globalization.CultureInfo.InvariantCulture) & " " & oPosition.Lat.ToString(System.Globalization.CultureInfo.InvariantCulture) & ")"
                Try
                    Clipboard.SetText(strPosition)
                Catch ex As ExternalException
                    clsTaskDialog.ZeigeMeldung(Me, "Zwischenablage belegt", "Die Zwischenablage ist gerade von einem anderen Programm belegt. Bitte versuchen Sie es noch einmal.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End Try
            Case cMenu_Show_InMap
                If LetztesObjektIstGUID() Then
                    ' Counts rows in tblDaten with this GUID. ShowInMap is raised only when the
                    ' observation exists in the database, not merely because the map tag looks
                    ' like a GUID.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(MapViewer.LastItemTag.ToString(), _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                        Exit Sub
                    End If

                    RaiseEvent ShowInMap(MapViewer.LastItemTag.ToString())
                End If
            Case cMenu_SaveMap
                MapViewer.SavePicture()
            Case cMenu_ReloadMap
                RefreshMap(False, True, True)
            Case cMenu_Add_Geodaten
                ' The map is refreshed only when Add_Geodaten reports that data was added.
                If Add_Geodaten() Then RefreshMap(True, True, False)
            Case cMenu_Add_WKT
                Add_WKT()
            Case cMenu_DownloadTiles
                DownloadTilesToCache()
            Case cMenu_ShowTileUrl
                ShowTileUrl()
            Case cMenu_ReloadTile
                ReloadTile()
            Case 1002
            Case 1005
            Case 1006
            Case cMenu_DownloadTiles_Seperator
        End Select
    End Sub

    ''' <summary>
    ''' True only when the last hit item has a tag and its string form passes IsGUID. A Nothing tag
    ''' returns False before ToString could be called on it.
    ''' </summary>
    Private Function LetztesObjektIstGUID() As Boolean
        Dim oLastItemTag As Object
        oLastItemTag = MapViewer.LastItemTag

        If oLastItemTag Is Nothing Then
            Return False
        Else
            If Not Standard.Components.clsGlobalFunctions.IsGUID(oLastItemTag.ToString()) Then
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub ShowTileUrl()
        If MapViewer.MapProvider Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Me, "Kein Kartendienst aktiv", "Es ist kein Kartendienst aktiv.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            Dim strTileUrl As String

            ' The URL of the tile at the last mouse-down position is passed together with the
            ' active provider to clsWebTileDienste.Anfrageauskunft. Its result is shown in a
            ' read-only dialog.
            strTileUrl = clsWebTileDienste.Anfrageauskunft(MapViewer.MapProvider, MapViewer.GetTileUrl(MapViewer.LastPositionMouseDown))

            Using oForm As New Standard.Components.Forms.DevEx.frmInputExt
                With oForm
                    .Text = "Karten-URL"
                    .Caption = "Zuletzt aufgerufene Karten-URL"
                    .Value = strTileUrl
                    .IsReadOnly = True
                    .Height = 250
                    .Width = 700

                    ' Starting without a selection keeps the whole text from being highlighted
                    ' when the dialog opens.
                    .IsSelectOnShow = False

                    .ShowDialog(Me)
                End With
            End Using

        End If
    End Sub

    Private Sub ReloadTile()
        Dim bReload As Boolean

        ' The wait cursor is reset in Finally, so it also goes away if ReloadTile throws. The
        ' exception itself still propagates.
        UseWaitCursor = True
        Try
            bReload = MapViewer.ReloadTile(MapViewer.LastPositionMouseDown)
        Finally
            UseWaitCursor = False
        End Try

        ' A False result from MapViewer.ReloadTile is reported only as a warning. The cached tile
        ' is not touched here.
        If Not bReload Then
            clsTaskDialog.ZeigeMeldung(Me, "Kartenkachel nicht geladen", "Die Kartenkachel konnte nicht neu geladen werden." & Environment.NewLine & "Möglicherweise ist der Kartendienst nicht erreichbar oder führt diese Zoomstufe nicht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Asks for a maximum zoom level, counts the tiles in the current view up to that level, and
    ''' refuses more than 5,000. It then downloads into the cache with a cancellable progress task
    ''' and reports how many tiles were loaded.
    ''' </summary>
    Private Sub DownloadTilesToCache()
        Dim oBounds As RechteckLatLng
        Dim iMaxZoom As Integer
        Dim lAnzahlTiles As Long
        Dim lAnzahlGeladen As Long
        Dim oTask As IProgressTask

        ' The bounds are captured before the dialog opens, so the download covers the area that
        ' was visible when the command was chosen.
        oBounds = MapViewer.ViewArea

        ' 17 is the fallback maximum zoom when no map provider is set.
        iMaxZoom = 17
        If Not MapViewer.MapProvider Is Nothing Then
            iMaxZoom = MapViewer.MapProvider.MaxZoom
        End If

        Using oForm As New Standard.Controls.DevEx.frmInput
            With oForm
                .Title = _App.Version.AppTitle
                .IsHeaderVisible = True
                .HeaderText = "Maximale Zoomstufe"
                .InputType = Standard.Controls.DevEx.frmInput.eInputType.ComboBox
            End With

            ' Offers every level from the current zoom up to the provider maximum. If the current
            ' zoom already exceeds that maximum, the list is empty. The current zoom is
            ' preselected.
            For I As Integer = MapViewer.Zoom To iMaxZoom
                oForm.AddItem(I.ToString(), "Zoomstufe " & I.ToString())
            Next
            oForm.Value = MapViewer.Zoom.ToString()

            If oForm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' A value that does not parse as an integer ends the command without downloading.
            If Not Integer.TryParse(CStr(oForm.Value), iMaxZoom) Then Exit Sub
        End Using

        ' Gesamtzahl der Tiles ermitteln
        lAnzahlTiles = MapViewer.GetTileDownloadCount(oBounds, iMaxZoom, Nothing)

        ' Gesamtzahl auf max. 5.000 Tiles begrenzen
        If lAnzahlTiles > 5000 Then
            ' Shows the computed count with group separators so the user can shrink the area or
            ' lower the zoom and try again.
            clsTaskDialog.ZeigeMeldung(Me, "Viele Kartenkacheln laden?", "Der gewählte Ausschnitt enthält " & lAnzahlTiles.ToString("N0") & " Kartenkacheln bis Zoomstufe " & iMaxZoom.ToString() & "." & Environment.NewLine & "Der Download wird abgebrochen, da maximal 5.000 Kacheln zulässig sind." & Environment.NewLine & "Bitte wählen Sie einen kleineren Ausschnitt oder eine niedrigere Zoomstufe.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        oTask = ProgressService.Start(New clsProgressInfo With {.Title = Application.Version.AppTitle})
        With oTask
            .Title = _App.Version.AppTitle
            .MinValue = 0
            ' MaxValue is an Integer while the count is a Long, so it is capped at
            ' Integer.MaxValue. After the 5,000 limit above this cap never applies in practice.
            .MaxValue = CInt(Math.Min(lAnzahlTiles, CLng(Integer.MaxValue)))
            .AllowCancel = True
            .IsShowPercent = True
            .IsWithMaster = False
            .InfoText = "Kartenkacheln werden geladen ..."
        End With

        Try
            ' The number returned is the count of tiles newly loaded into the cache, which can be
            ' lower than the total.
            lAnzahlGeladen = MapViewer.DownloadTiles(oBounds, iMaxZoom, Nothing, True, oTask)
        Catch Ex As System.Net.WebException
            If oTask Is Nothing Then

            Else
                oTask.Finish()
            End If
            clsTaskDialog.ZeigeMeldung(Me, "Kartenkacheln nicht geladen", "Beim Laden der Kartenkacheln ist ein Fehler aufgetreten." & Environment.NewLine & "Möglicherweise ist der Kartendienst nicht erreichbar oder unterstützt diese Zoomstufe nicht." & Environment.NewLine & Environment.NewLine & Ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        Catch Ex As Exception
            If Not oTask Is Nothing Then oTask.Finish()
            clsTaskDialog.ZeigeMeldung(Me, "Kartenkacheln nicht geladen", "Beim Laden der Kartenkacheln ist ein Fehler aufgetreten." & Environment.NewLine & Environment.NewLine & Ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try


        If oTask Is Nothing Then

        Else
            oTask.Finish()
        End If

        ' Example: "1.234 von 2.000 Kartenkacheln", formatted with N0 in the current culture.
        clsTaskDialog.ZeigeMeldung(Me, "Kartenkacheln geladen", lAnzahlGeladen.ToString("N0") & " von " & lAnzahlTiles.ToString("N0") & " Kartenkacheln wurden neu in den Cache geladen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' Records an observation GUID for a layer. The layer key is trimmed and lowercased, so "Punkte
    ''' " and "punkte" share one entry. The GUID is normalised with FormatGUID_Std before
    ''' comparison.
    ''' </summary>
    Public Function Add_GUID_Daten(LayerKey As String, GUID_Daten As String) As Boolean
        Dim strLayerKey As String
        Dim strGUID_Daten_Std As String

        strLayerKey = LayerKey.Trim().ToLower()
        strGUID_Daten_Std = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

        If _Layer_GUID_Daten.ContainsKey(strLayerKey) = False Then
            _Layer_GUID_Daten.Add(strLayerKey, New List(Of String))
            ' The HashSet is used only for case-insensitive duplicate checks, while the list keeps
            ' the GUIDs in insertion order. Both are created together, so a key in
            ' _Layer_GUID_Daten always has a matching set.
            _Layer_GUID_Daten_Menge(strLayerKey) = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        End If

        ' A duplicate GUID is skipped silently. The method returns True whether or not anything
        ' was added.
        If _Layer_GUID_Daten_Menge(strLayerKey).Add(strGUID_Daten_Std) Then
            _Layer_GUID_Daten(strLayerKey).Add(strGUID_Daten_Std)
        End If

        Return True
    End Function


    ''' <summary>
    ''' Adds a place geometry in WGS84 (SRID 4326), using the GUID as its tag and "ID: name" as its
    ''' tooltip, for example "42: Teich". A Nothing geometry counts as success without adding
    ''' anything.
    ''' </summary>
    Private Function Add_Ort(LayerKey As String, GUID_Ort As String, ID_Ort As Integer, Geometry As Geometry, Ortsbezeichnung As String, RefreshMap As Boolean) As Boolean
        If Geometry Is Nothing Then Return True

        MapViewer.AddGeometrie(LayerKey, Geometry, 4326, GUID_Ort, CStr(ID_Ort) & ": " & Ortsbezeichnung)

        If RefreshMap Then MapViewer.RefreshMap(False, False)

        ' Hit testing is switched on after adding, so items on this layer can be found under the
        ' mouse.
        MapViewer.Overlay(LayerKey).IsHitTestEnabled = True
        Return True
    End Function

    Private Function Add_Beobachtung(LayerKey As String, GUID_Daten As String, xWGS84 As Double, yWGS84 As Double, Optional ToolTipText As String = "") As Boolean
        ' A point at exactly (0, 0) is treated as having no coordinates. It is skipped but still
        ' reported as success.
        If xWGS84 = 0 AndAlso yWGS84 = 0 Then Return True

        MapViewer.AddPoint(LayerKey, xWGS84, yWGS84, 4326, GUID_Daten, ToolTipText)
        Return True
    End Function

    ''' <summary>
    ''' The tooltip is "ID_Daten: species name", with the name form chosen by the ArtDisplayModus
    ''' option. Example: observation 17 in German mode gives "17: " followed by Art_Deutsch. A mode
    ''' not listed leaves only "17: ".
    ''' </summary>
    Private Function Add_Beobachtung(LayerKey As String, oData As clsBeobachtungData) As Boolean
        Dim strToolTip As String

        strToolTip = ""
        Select Case _App.Optionen.Options.ArtDisplayModus
            Case clsEnums.eArtDisplayModus.Art_BirdBase
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_BirdBase
            Case clsEnums.eArtDisplayModus.Art_Deutsch
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Deutsch
            Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Wissenschaftlich
            Case clsEnums.eArtDisplayModus.Art_German
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_German
            Case clsEnums.eArtDisplayModus.Art_Subgenus
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Subgenus
            Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Subgenus_Autor
            Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                strToolTip = _App.NetObjects.ArtData.ArtData(oData.ID_Art).Art_Wissenschaftlich_Autor
        End Select

        Return Add_Beobachtung(LayerKey, oData.GUID_Daten, oData.xWGS84, oData.yWGS84, CStr(oData.ID_Daten) & ": " & strToolTip)
    End Function

#Region "Daten laden"
    ''' <summary>
    ''' Collects the distinct species IDs greater than zero from the observations, so each species
    ''' is requested only once.
    ''' </summary>
    Private Sub LadeArtenVorab(oData As List(Of clsBeobachtungData))
        If oData Is Nothing Then Exit Sub
        If oData.Count = 0 Then Exit Sub

        Dim oIDs As New HashSet(Of Integer)
        For Each oBeo As clsBeobachtungData In oData
            If oBeo.ID_Art > 0 Then
                oIDs.Add(oBeo.ID_Art)
            End If
        Next
        LadeArtenVorab(oIDs)
    End Sub

    ''' <summary>
    ''' Loads species records with IN lists of IDs, split into batches so that no statement exceeds
    ''' the database's maximum query length.
    ''' </summary>
    Private Sub LadeArtenVorab(oIDs As HashSet(Of Integer))
        Try
            If oIDs Is Nothing OrElse oIDs.Count = 0 Then Exit Sub
            If _App Is Nothing OrElse _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            ' Art-Daten erzeugen
            Dim sb As New System.Text.StringBuilder()
            For Each id As Integer In oIDs
                If sb.Length > 0 Then sb.Append(",")
                sb.Append(id.ToString(Globalization.CultureInfo.InvariantCulture))

                ' Abfrage nicht länger als die maximale Abfragelänge werden lassen.
                If sb.Length > _App.Database.MaxQueryLength - 100 Then
                    _App.NetObjects.ArtData.AddArtData("tblArten.ID_Art IN (" & sb.ToString() & ")", Nothing, Nothing)
                    sb.Clear()
                End If
            Next
            ' Übrige laden.
            If sb.Length > 0 Then
                _App.NetObjects.ArtData.AddArtData("tblArten.ID_Art IN (" & sb.ToString() & ")", Nothing, Nothing)
            End If
        Catch Ex As Exception
            ' Errors are written to the error log and not rethrown, so a failed preload does not
            ' stop the caller.
            _App.AddErrorLog(Ex.Message, "NORNERIO.MultiBaseCS.UserControls", "MapView", "LadeArtenVorab", 0, 0, "", False)
        End Try
    End Sub
#End Region

End Class
