' Keeps the map form's status bar, panels and mouse behaviour in step with the chosen display mode
' and map function. SetNewMapModus switches between the overview panel and the map panel; entering
' map mode runs RefreshStatusBar_MapName, which first refreshes the reference system and the WMS
' controls. SetNewMapFunction sets drag button, drag permission and cursors for each function, and
' in edit mode rebuilds _User_Edit_Points through SetUserEditPoints. The overview-map events load
' the shared _App.NetObjects.CoordSys from the raster's PROJ4, project corners to cProj4WGS when
' needed, then switch to map mode and zoom. The shared state includes _MapModus, _MapFunction,
' _User_Drawing, _User_Edit_Points and the status bar texts.
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports System.ComponentModel.Design
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.WebTile.Tools

Namespace DevEx
Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ' Internes Textfeld am rechten Rand der Statusleiste, um den letzten geöffenten WMS anzuzeigen und per Klick anzuzeigen

    'Jetzt kommt die Verwaltung und Editierung eigener Geometrien

    Private Sub RefreshStatusBar_MapName()
        ' Stays empty unless the active service is the OpenStreetMap.de one. It is stored in
        ' _CopyRightURL at the end, so any other service clears a link left by the previous one.
        Dim Copyright As String = ""

        ' Projektion anzeigen
        RefreshStatusBar_Referenzsystem()

        ' WMS-Bedienung anpassen
        RefreshWMSBedienung()

        ' Anderer Kartenname
        Dim Kartenname As String = MapControl.Dienst.Name.ToString.Replace("_", " ").Trim

        ' Only WMS group services get a suffix. The base name has underscores replaced by spaces,
        ' so a name "Basis_Karte" with chosen layer "Farbe" gives "Basis Karte - Farbe".
        Dim WMS As clsWMSGruppenDienst = TryCast(MapControl.Dienst, clsWMSGruppenDienst)

        ' WMS Kartenname zuweisen
        If WMS IsNot Nothing Then
            ' A chosen layer wins over the fallback service. With IstErsatzkarte set, the same
            ' example reads "Basis Karte - Ersatzkarte: Farbe".
            If WMS.Gewaehlt IsNot Nothing Then
                Kartenname &= If(WMS.IstErsatzkarte, " - Ersatzkarte: ", " - ") & WMS.Gewaehlt.Titel.Trim
            ElseIf WMS.Rueckfalldienst IsNot Nothing Then
                ' With no layer chosen, the fallback service's name is shown, and it is always
                ' labelled as a substitute map.
                Kartenname &= " - Ersatzkarte: " & WMS.Rueckfalldienst.Name.Trim
            End If
        End If

        If MapControl.Dienst.Copyright.Trim <> "" Then Kartenname = "© " & Kartenname

        ' Kartenanbieter anzeigen
        StatusHinweis(eBars.Map, "Kartenanbieter", MapControl.Dienst.Copyright)

        ' WebTileProvider kann nichts wegen .NET Standard
        If MapControl.Dienst.Kennung = NORNERIO.Standard.WebTile.Provider.Kartendienste.OpenStreetMapDe.Kennung Then
            Copyright = "http://www.openstreetmap.org/copyright"
        End If

        ' Kartenname anzeigen
        StatusText(eBars.Map) = Kartenname

        ' Copyright setzen
        _CopyRightURL = Copyright

    End Sub

    ''' <summary>
    ''' Changes the icon, tooltip and ribbon button caption between whole-image services
    ''' (LiefertVollbild) and tile services.
    ''' </summary>
    Private Sub RefreshWMSBedienung()

        ' A missing Dienst counts as a tile service here instead of throwing.
        Dim WMS As Boolean = (MapControl.Dienst IsNot Nothing AndAlso MapControl.Dienst.LiefertVollbild)

        ' Letzte URL aktualisieren
        If _LetzteURLFeld IsNot Nothing Then _LetzteURLFeld.Enabled = True

        ' The tile hint embeds SichtbareKacheln at call time, so the count shown is a snapshot
        ' until the next refresh.
        If WMS Then
            ' WMS
            StatusBild(eBars.LetzteURL, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Webserver)) ' Server_TS_Uri_16x16.png
            StatusHinweis(eBars.LetzteURL, "WMS-Dienst",
                          "Das Kartenbild wird bei jedem Ausschnitt neu vom Dienst gezeichnet." & Environment.NewLine &
                          "Anklicken zeigt die zuletzt aufgerufene Adresse.")
        Else
            ' TMS Kachel
            StatusBild(eBars.LetzteURL, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Table_View)) '--> Webserver_Cache_SitemapGrid_16x16.png'
            StatusHinweis(eBars.LetzteURL, "Kacheldienst",
                          "Die Karte wird aus vorgefertigten Bildern zusammengesetzt: " & MapControl.SichtbareKacheln.ToString & " Kacheln auf der Fläche." & Environment.NewLine &
                          "Anklicken zeigt die Einzelheiten.")
        End If

        ' Text des Buttons anpassen
        Dim Button As BarButtonItem = _Ribbon.GetButton(cCMenu_Karte_neu_laden)
        ' The ribbon may not contain the reload button, so its caption is only changed when the
        ' lookup finds it.
        If Button IsNot Nothing Then
            Button.Caption = If(WMS, "Karte neu abrufen", "Karte neu laden")
        End If

    End Sub

    ''' <summary>
    ''' Shows the name of the current display projection. This reloads the shared CoordSys object,
    ''' so later users of CoordSys see this projection until they load their own.
    ''' </summary>
    Private Sub RefreshStatusBar_Referenzsystem()

        Dim Proj4 As String = AnzeigePROJ4

        ' A blank PROJ4 string clears the field instead of parsing an empty definition.
        If Proj4.Trim = "" Then
            StatusText(eBars.Referenzsystem) = ""
        Else
            _App.NetObjects.CoordSys.FromPROJ4String(Proj4)
            StatusText(eBars.Referenzsystem) = _App.NetObjects.CoordSys.Name
        End If

    End Sub

    ''' <summary>
    ''' _MapModus is stored before the Select, so ChangeMapModus sees the new mode on its next call
    ''' even when the value matches neither case.
    ''' </summary>
    Private Sub SetNewMapModus(MapModus As clsMap.eMapModus)

        _MapModus = MapModus

        Select Case _MapModus

            Case clsMap.eMapModus.Map
                PanelUebersicht.Visible = False
                PanelKarte.Visible = True
                ' Region, raster and coordinate texts belong to the overview map, so they are
                ' cleared when the detailed map is shown.
                StatusText(eBars.Region) = ""
                StatusText(eBars.RasterItem) = ""
                StatusText(eBars.Coordinates) = ""
                RefreshStatusBar_MapName()

                ' LoadedFirstMap fires only on the first entry into map mode. _IsFirstResized
                ' blocks it on every later switch.
                If Not _IsFirstResized Then
                    RaiseEvent LoadedFirstMap()
                    _IsFirstResized = True
                End If


            Case clsMap.eMapModus.OverviewMap
                PanelUebersicht.Visible = True
                PanelKarte.Visible = False
                ' The overview always shows this fixed reference text and overwrites whatever
                ' RefreshStatusBar_Referenzsystem set.
                StatusText(eBars.Referenzsystem) = "TK 25 Deutschland"
                ' Without a _Bundesland, the previous region text stays as it was.
                If _Bundesland IsNot Nothing Then StatusText(eBars.Region) = _Bundesland.Name
                StatusText(eBars.RasterItem) = ""
                StatusText(eBars.Coordinates) = ""

        End Select

    End Sub

    ''' <summary>
    ''' Flattens every user polygon, hole, line and marker into _User_Edit_Points. Each entry holds
    ''' the geographic coordinate, the current screen position and the screen positions of its
    ''' neighbours. Screen positions come from MapControl.NachBildschirm, so they match the view at
    ''' the time of the call only.
    ''' </summary>
    Private Sub SetUserEditPoints()

        Dim Position As Point
        Dim EditPoint As clsMap.udtEditPoint

        Dim PolyDraw As Vieleck
        Dim PolyPartDraw As List(Of PunktLatLng)
        Dim LineDraw As Linienzug
        Dim Marker As Markierung

        ' Numbers the holes of the current polygon in their order in Loecher. The outer ring uses
        ' -1.
        Dim lHole_Index As Integer = 0

        _User_Edit_Points.Clear()

        'Polygon-Randpunkte
        For i = 0 To OL_User_Polygons.Vielecke.Count - 1

            PolyDraw = OL_User_Polygons.Vielecke(i)
            ' Rings are stored closed, with the last point repeating the first, so the duplicate
            ' is skipped. A square stored as 5 points yields edit points for j = 0 to 3.
            For j = 0 To PolyDraw.Punkte.Count - 2 '- -1 wegen dem doppelt gezeichneten Letzten Punkt

                Position = MapControl.NachBildschirm(PolyDraw.Punkte(j))

                EditPoint = New clsMap.udtEditPoint With {
                    .Feature_Type = Geometrieart.Polygon,
                    .Coordinate = New NetTopologySuite.Geometries.Coordinate(PolyDraw.Punkte(j).Lng, PolyDraw.Punkte(j).Lat),
                    .Feature_Index = i,
                    .Point = New Point(Position.X, Position.Y),
                    .Point_Index = j,
                    .Hole_Index = -1,
                    .Point_Prev = Nothing,
                    .Point_Next = Nothing
                    }
                ' The first vertex's predecessor wraps to Count-2, the last distinct vertex. In
                ' the 5-point square, j=0 gets index 3 as Point_Prev.
                If j > 0 Then
                    Position = MapControl.NachBildschirm(PolyDraw.Punkte(j - 1))
                    EditPoint.Point_Prev = New Point(Position.X, Position.Y)
                Else 'auch gleich den letzten eintragen...
                    Position = MapControl.NachBildschirm(PolyDraw.Punkte(PolyDraw.Punkte.Count - 2))
                    EditPoint.Point_Prev = New Point(Position.X, Position.Y)
                End If
                ' The last distinct vertex (j = Count-2) wraps to point 0 as its successor,
                ' closing the ring for drawing and editing.
                If j < PolyDraw.Punkte.Count - 2 Then
                    Position = MapControl.NachBildschirm(PolyDraw.Punkte(j + 1))
                    EditPoint.Point_Next = New Point(Position.X, Position.Y)
                Else
                    Position = MapControl.NachBildschirm(PolyDraw.Punkte(0))
                    EditPoint.Point_Next = New Point(Position.X, Position.Y)
                End If

                _User_Edit_Points.Add(EditPoint)
            Next

            'Polygon-Löcher nur, wenn ein Polygon 
            If TypeOf PolyDraw Is Vieleck Then
                With DirectCast(PolyDraw, Vieleck)

                    ' Reset per polygon, so hole numbering restarts at 0 for each polygon.
                    lHole_Index = -1
                    For Each PolyPartDraw In .Loecher
                        lHole_Index += 1

                        ' Holes follow the same closed-ring rule as the outer boundary: the
                        ' duplicate closing point is skipped and neighbours wrap around.
                        For j = 0 To PolyPartDraw.Count - 2 '- -1 wegen dem doppelt gezeichneten Letzten Punkt
                            Position = MapControl.NachBildschirm(PolyPartDraw(j))

                            EditPoint = New clsMap.udtEditPoint With {
                                .Feature_Type = Geometrieart.Polygon,
                                .Coordinate = New NetTopologySuite.Geometries.Coordinate(PolyPartDraw(j).Lng, PolyPartDraw(j).Lat),
                                .Feature_Index = i,
                                .Point = New Point(Position.X, Position.Y),
                                .Point_Index = j,
                                .Hole_Index = lHole_Index,
                                .Point_Prev = Nothing,
                                .Point_Next = Nothing
                            }

                            If j > 0 Then
                                Position = MapControl.NachBildschirm(PolyPartDraw(j - 1))
                                EditPoint.Point_Prev = New Point(Position.X, Position.Y)
                            Else 'auch gleich den letzten eintragen...
                                Position = MapControl.NachBildschirm(PolyPartDraw(PolyPartDraw.Count - 2))
                                EditPoint.Point_Prev = New Point(Position.X, Position.Y)
                            End If
                            If j < PolyPartDraw.Count - 2 Then
                                Position = MapControl.NachBildschirm(PolyPartDraw(j + 1))
                                EditPoint.Point_Next = New Point(Position.X, Position.Y)
                            Else
                                Position = MapControl.NachBildschirm(PolyPartDraw(0))
                                EditPoint.Point_Next = New Point(Position.X, Position.Y)
                            End If

                            _User_Edit_Points.Add(EditPoint)

                        Next
                    Next
                End With
            End If
        Next

        'Linien-Punkte
        For i = 0 To OL_User_Lines.Linienzuege.Count - 1

            LineDraw = OL_User_Lines.Linienzuege(i)
            ' Lines are open, so every point is included and nothing wraps.
            For j = 0 To LineDraw.Punkte.Count - 1

                Position = MapControl.NachBildschirm(LineDraw.Punkte(j))

                EditPoint = New clsMap.udtEditPoint With {
                    .Feature_Type = Geometrieart.LineString,
                    .Coordinate = New NetTopologySuite.Geometries.Coordinate(LineDraw.Punkte(j).Lng, LineDraw.Punkte(j).Lat),
                    .Feature_Index = i,
                    .Point = New Point(Position.X, Position.Y),
                    .Point_Index = j,
                    .Point_Prev = Nothing,
                    .Point_Next = Nothing
                }

                ' The first point of a line keeps Point_Prev as Nothing, and the last keeps
                ' Point_Next as Nothing. Code that uses the neighbours has to allow for the
                ' missing ends.
                If j > 0 Then
                    Position = MapControl.NachBildschirm(LineDraw.Punkte(j - 1))
                    EditPoint.Point_Prev = New Point(Position.X, Position.Y)
                End If
                If j < LineDraw.Punkte.Count - 1 Then
                    Position = MapControl.NachBildschirm(LineDraw.Punkte(j + 1))
                    EditPoint.Point_Next = New Point(Position.X, Position.Y)
                End If

                _User_Edit_Points.Add(EditPoint)
            Next
        Next

        'Punkte
        For i = 0 To OL_User_Points.Markierungen.Count - 1

            Marker = OL_User_Points.Markierungen(i)
            Position = MapControl.NachBildschirm(Marker.Position)

            ' A marker is a single vertex: Point_Index 0, no neighbours, and Feature_Index is its
            ' position in Markierungen.
            EditPoint = New clsMap.udtEditPoint() With {
                .Feature_Type = Geometrieart.Point,
                .Coordinate = New NetTopologySuite.Geometries.Coordinate(Marker.Position.Lng, Marker.Position.Lat),
                .Feature_Index = i,
                .Point = New Point(Position.X, Position.Y),
                .Point_Index = 0,
                .Point_Prev = Nothing,
                .Point_Next = Nothing
            }

            _User_Edit_Points.Add(EditPoint)

        Next

    End Sub

    ''' <summary>
    ''' _MapFunction is set and drawing is switched off before any check. A refused type-change
    ''' dialog therefore leaves the new function stored, with drawing off, while cursors,
    ''' invalidation and RefreshButtons are skipped.
    ''' </summary>
    Public Sub SetNewMapFunction(MapFunction As clsMap.eMapFunction)

        ' Gibt es eine neue Funktion?
        _MapFunction = MapFunction

        ' nicht mehr zeichnen
        _User_Drawing = False

        Select Case _MapFunction

            Case clsMap.eMapFunction.EditFeatures
                'DKM Editieren

                MapControl.ZiehenErlaubt = False
                MapControl.ZiehTaste = MouseButtons.Left
                MapControl.Cursor = Cursors.Cross
                Me.Cursor = Cursors.Cross

                ' The selection is cleared before the list is rebuilt, because an old index could
                ' point to a different vertex in the new list.
                _User_Edit_Point_Index = -1
                SetUserEditPoints()
                _User_Drawing = True
                MapControl.Invalidate() 'neuer Metode

            Case clsMap.eMapFunction.DrawLine
                ' With AllowUserDrawOnlyOne, only one geometry type may exist. Drawing a line
                ' first requires points and polygons to be removed, after the user confirms.
                ' Answering No leaves via Exit Sub.
                If AllowUserDrawOnlyOne Then
                    If (OL_User_Points.Markierungen.Count + OL_User_Polygons.Vielecke.Count) > 0 Then
                        If clsTaskDialog.ZeigeMeldung(Nothing,
                                             "Anderer Geometrietyp",
                                             "Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um eine neue Linie hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." &
                                             vbCrLf & vbCrLf &
                                             "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            OL_User_Points.Leere()
                            OL_User_Polygons.Leere()
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                MapControl.ZiehenErlaubt = False
                MapControl.ZiehTaste = MouseButtons.Left
                MapControl.Cursor = Cursors.Cross
                Me.Cursor = Cursors.Cross

                ' _User_Edit_LastMode remembers the drawing tool. Line and polygon start a fresh
                ' point collection with drawing on, whereas point and rectangle change neither
                ' _User_Points nor _User_Drawing.
                _User_Edit_LastMode = clsMap.eMapFunction.DrawLine
                _User_Points.Clear()
                _User_Drawing = True

            Case clsMap.eMapFunction.DrawPoint
                If AllowUserDrawOnlyOne Then
                    If (OL_User_Lines.Linienzuege.Count + OL_User_Polygons.Vielecke.Count) > 0 Then
                        If clsTaskDialog.ZeigeMeldung(Nothing,
                             "Anderer Geometrietyp",
                             "Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um einen neuen Punkt hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." &
                             vbCrLf & vbCrLf &
                             "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            OL_User_Lines.Leere()
                            OL_User_Polygons.Leere()
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                MapControl.ZiehenErlaubt = False
                MapControl.ZiehTaste = MouseButtons.Left
                MapControl.Cursor = Cursors.Cross
                Me.Cursor = Cursors.Cross

                _User_Edit_LastMode = clsMap.eMapFunction.DrawPoint

            Case clsMap.eMapFunction.DrawPolygon
                If AllowUserDrawOnlyOne Then
                    If (OL_User_Lines.Linienzuege.Count + OL_User_Points.Markierungen.Count) > 0 Then
                        If clsTaskDialog.ZeigeMeldung(Nothing,
                                                      "Anderer Geometrietyp",
                                                      "Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um ein neues Polygon hinzuzufügen, müssen die bestehenden Geometrien anderer Geometrietypen gelöscht werden." &
                                                      vbCrLf & vbCrLf &
                                                      "Möchten Sie die bestehenden Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            OL_User_Lines.Leere()
                            OL_User_Points.Leere()
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                MapControl.ZiehenErlaubt = False
                MapControl.ZiehTaste = MouseButtons.Left
                MapControl.Cursor = Cursors.Cross
                Me.Cursor = Cursors.Cross

                _User_Edit_LastMode = clsMap.eMapFunction.DrawPolygon
                _User_Points.Clear()
                _User_Drawing = True

            Case clsMap.eMapFunction.DrawRect
                If AllowUserDrawOnlyOne Then
                    ' The rectangle checks and clears the same types as the polygon case (lines
                    ' and markers), so rectangles can coexist with polygons.
                    If (OL_User_Lines.Linienzuege.Count + OL_User_Points.Markierungen.Count) > 0 Then
                        If clsTaskDialog.ZeigeMeldung(Nothing,
                                                      "Anderer Geometrietyp",
                                                      "Es können nur Geometrien vom gleichen Geometrietyp hinzugefügt werden. Um ein neues Polygon hinzuzufügen, müssen die vorhandenen Geometrien anderer Geometrietypen gelöscht werden." &
                                                      vbCrLf & vbCrLf &
                                                      "Möchten Sie die Geometrien anderer Geometrietypen löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            OL_User_Lines.Leere()
                            OL_User_Points.Leere()
                        Else
                            Exit Sub
                        End If
                    End If
                End If

                MapControl.ZiehenErlaubt = False
                MapControl.ZiehTaste = MouseButtons.Left
                MapControl.Cursor = Cursors.Cross
                Me.Cursor = Cursors.Cross

                _User_Edit_LastMode = clsMap.eMapFunction.DrawRect

            Case clsMap.eMapFunction.SetPoint
                ' Drag and crosshair are only changed when AllowEdit is set. Otherwise the
                ' previous drag permission and cursors remain.
                MapControl.ZiehTaste = MouseButtons.Left

                If AllowEdit Then 'muss MapKontrolle beschreibbar sein
                    MapControl.ZiehenErlaubt = False
                    MapControl.Cursor = Cursors.Cross
                    Me.Cursor = Cursors.Cross
                End If

            ' Pan drags with the left button, while the zoom functions allow dragging with the
            ' right button, so the left button stays free for their clicks.
            Case clsMap.eMapFunction.Pan
                MapControl.Cursor = Cursors.Hand
                Me.Cursor = Cursors.Hand
                MapControl.ZiehenErlaubt = True
                MapControl.ZiehTaste = MouseButtons.Left

            Case clsMap.eMapFunction.ZoomIn
                MapControl.Cursor = Cursors.Hand
                Me.Cursor = Cursors.Hand
                MapControl.ZiehenErlaubt = True
                MapControl.ZiehTaste = MouseButtons.Right

            Case clsMap.eMapFunction.ZoomOut
                MapControl.Cursor = Cursors.Hand
                Me.Cursor = Cursors.Hand
                MapControl.ZiehenErlaubt = True
                MapControl.ZiehTaste = MouseButtons.Right

        End Select

        ' Repaints for every function, so the cursor and drawing state show at once.
        MapControl.Invalidate()

        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Toggles between overview and map. Going to the map is refused until a map position has been
    ''' chosen.
    ''' </summary>
    Private Sub ChangeMapModus()

        Select Case _MapModus

            Case clsMap.eMapModus.Map
                SetNewMapModus(clsMap.eMapModus.OverviewMap)

            Case clsMap.eMapModus.OverviewMap
                ' A position of exactly 0/0 is taken to mean no map area has been chosen yet. Both
                ' comparisons are always evaluated because And does not short-circuit.
                If MapControl.Position.Lat = 0 And MapControl.Position.Lng = 0 Then
                    Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kartenbereich ausgewählt",
                                                    "Es wurde bisher kein darzustellender Kartenbereich ausgewählt.",
                                                    Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                SetNewMapModus(clsMap.eMapModus.Map)

        End Select

    End Sub

    ''' <summary>
    ''' The places data loads when the search is opened, not at form start. LoadData runs each time
    ''' the search goes from hidden to visible.
    ''' </summary>
    Private Sub ChangeSearchPlacesVisible()

        If OrtssucheSichtbar = False Then
            'Daten werden erst hier geladen, um die Anwendung aus Layoutgründen schneller zu öffnen

            Dim oldC As Cursor = Me.Cursor
            Dim oldMC As Cursor = MapControl.Cursor
            Me.Cursor = Cursors.WaitCursor
            MapControl.Cursor = Cursors.WaitCursor
            SearchPlaces.LoadData()
            Me.Cursor = oldC
            MapControl.Cursor = oldMC
        End If

        ' The toggle follows the load, so the search panel only becomes visible after its data has
        ' been requested.
        OrtssucheSichtbar = Not OrtssucheSichtbar

        If OrtssucheSichtbar Then
            SearchPlaces.SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' Shows the raster item under the mouse on the overview map and clears the map name, which
    ''' belongs to the detailed map.
    ''' </summary>
    Private Sub OverViewMap_OverRasterItem(RasterItem As clsRasterItem) Handles OverViewMap.OverRasterItem

        If RasterItem IsNot Nothing Then
            'overviewmap aktuell
            StatusText(eBars.Map) = ""

            ' A non-blank Value is put in front of the name. Value "3522" with Name "Blatt" gives
            ' "3522: Blatt". Value must not be Nothing, because Trim would throw.
            If RasterItem.Value.Trim <> "" Then
                StatusText(eBars.RasterItem) = RasterItem.Value & ": " & RasterItem.Name
            Else
                StatusText(eBars.RasterItem) = RasterItem.Name
            End If

            ' When both name and value are empty, a fixed placeholder is shown instead of a blank
            ' field.
            If StatusText(eBars.RasterItem) = "" Then
                StatusText(eBars.RasterItem) = "unbenanntes Raster"
            End If
        Else
            ' Leaving all raster items clears both fields.
            StatusText(eBars.Map) = ""
            StatusText(eBars.RasterItem) = ""
        End If


    End Sub

    ''' <summary>
    ''' Zooms the detailed map to the double-clicked raster item's bounding box, after bringing the
    ''' box into WGS84.
    ''' </summary>
    Private Sub OverViewMap_RasterItemDoubleClick(RasterItem As clsRasterItem) Handles OverViewMap.RasterItemDoubleClick

        '4 x umprojizieren

        _App.NetObjects.CoordSys.FromPROJ4String(RasterItem.PROJ4)
        ' The envelope is still in the raster's own coordinate system, given by RasterItem.PROJ4.
        Dim Ausdehnung As New Ausdehnung(RasterItem.Polygon.EnvelopeInternal)

        If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) Then
            'Nichts tun. Es ist schon wgs84 
        Else
            ' Only the lower-left and upper-right corners are projected. The resulting box is
            ' built from those two corners, not from the reprojected outline.
            _App.NetObjects.Projection.ProjectPoint(Ausdehnung.MinX, Ausdehnung.MinY, RasterItem.PROJ4, cProj4WGS)
            _App.NetObjects.Projection.ProjectPoint(Ausdehnung.MaxX, Ausdehnung.MaxY, RasterItem.PROJ4, cProj4WGS)
        End If

        ' The mode switch comes first, so the map panel is visible before ZoomToRect.
        SetNewMapModus(clsMap.eMapModus.Map)
        ZoomToRect(Ausdehnung)

    End Sub

    ''' <summary>
    ''' Same flow as the double-click, but for a box drawn on the overview map, whose corners arrive
    ''' in the coordinate system named by Proj4.
    ''' </summary>
    Private Sub OverViewMap_SelectBoxFinal(Links As Double, Unten As Double, Rechts As Double, Oben As Double, Proj4 As String) Handles OverViewMap.SelectBoxFinal

        '2 x umprojizieren

        _App.NetObjects.CoordSys.FromPROJ4String(Proj4)

        If _App.NetObjects.CoordSys.IsEqual(cProj4WGS) Then
            'Nichts tun. Es ist schon wgs84 
        Else
            _App.NetObjects.Projection.ProjectPoint(Links, Unten, Proj4, cProj4WGS)
            _App.NetObjects.Projection.ProjectPoint(Rechts, Oben, Proj4, cProj4WGS)
        End If

        SetNewMapModus(clsMap.eMapModus.Map)
        ' The rectangle is built from the four corner values after the optional projection step.
        ZoomToRect(New Ausdehnung(Links, Unten, Rechts, Oben))

    End Sub

    ''' <summary>
    ''' Ctrl+F only opens the places search. When the search is already visible, the key does
    ''' nothing instead of toggling it closed.
    ''' </summary>
    Private Sub MapControl_KeyDown(sender As Object, e As KeyEventArgs) Handles MapControl.KeyDown

        Select Case e.KeyCode
            Case Keys.F
                If e.Control Then
                    If OrtssucheSichtbar = False Then
                        ChangeSearchPlacesVisible()
                    End If
                End If
        End Select

    End Sub

End Class

End Namespace
