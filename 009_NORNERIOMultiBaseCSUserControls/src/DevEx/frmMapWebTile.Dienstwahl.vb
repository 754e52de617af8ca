' Handles mouse release on the map, either finishing a dragged rectangle or moving the vertex
' being edited. It reacts to map type and zoom changes, and picks a WMS group service only after
' the user pauses, through a restarted timer. Zoom changes restart TimerDienstwahl, whose tick
' asks clsWMSGruppenDienst.Aktualisiere for a change; the flag _DienstwahlLaeuft keeps that work
' from running twice at once. The eBundeslaender value passed to Aktualisiere comes from a lookup
' chain of map position, Fundpunkt and the chosen value. It also exports the map as a
' georeferenced image and shows the tile origin text.
Imports NORNERIO.Standard

#Disable Warning IDE1006 ' Benennungsstile
#Disable Warning BC42105
Namespace DevEx
  Partial Public Class frmMapWebTile
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Only the left button does work; the other buttons fall through to RefreshButtons. The early
    ''' Exit Sub paths in the rectangle branch return before RefreshButtons runs.
    ''' </summary>
    Private Sub MapControl_MouseUp(sender As Object, e As MouseEventArgs) Handles MapControl.MouseUp

      Select Case e.Button
        Case Windows.Forms.MouseButtons.None
          ' nix zu tun hier
        Case Windows.Forms.MouseButtons.XButton1
          ' Back
        Case Windows.Forms.MouseButtons.XButton2
          ' Forward
        Case Windows.Forms.MouseButtons.Right
          ' kein Kontextmenü
        Case Windows.Forms.MouseButtons.Left
          ' The press flag is cleared for every left release, whatever the map function, so a
          ' later move is not taken as a drag.
          Me._IsMouseDown = False

          Select Case _MapFunction
            Case clsMap.eMapFunction.DrawRect
              ' With AllowUserDrawOnlyOne set, any user line or marker that already exists ends
              ' drawing without adding a rectangle.
              If AllowUserDrawOnlyOne Then
                If OL_User_Lines.Linienzuege.Count > 0 Then
                  Me._User_Drawing = False
                  Exit Sub
                End If

                If OL_User_Points.Markierungen.Count > 0 Then
                  Me._User_Drawing = False
                  Exit Sub
                End If
              End If

              ' A click without dragging gives no area, so no rectangle is added.
              If e.X = Me._User_Point_Start.X Or e.Y = Me._User_Point_Start.Y Then
                ' Both coordinates are compared, so a purely horizontal or vertical drag also ends
                ' here, since one equal coordinate already means zero width or height.
                Me._User_Drawing = False
                Exit Sub
              End If

              ' The ring is built clockwise in screen order and closed by repeating the start. For
              ' example, start (10,20) and release (110,80) give pixel corners (10,20), (10,80),
              ' (110,80), (110,20), (10,20), and each one is converted with NachKoordinate.
              Dim lpa As New List(Of WebTile.Geometrie.PunktLatLng)
              lpa.Add(Me.MapControl.NachKoordinate(Me._User_Point_Start.X, Me._User_Point_Start.Y))
              lpa.Add(Me.MapControl.NachKoordinate(Me._User_Point_Start.X, e.Y))
              lpa.Add(Me.MapControl.NachKoordinate(e.X, e.Y))
              lpa.Add(Me.MapControl.NachKoordinate(e.X, Me._User_Point_Start.Y))
              lpa.Add(Me.MapControl.NachKoordinate(Me._User_Point_Start.X, Me._User_Point_Start.Y))

              ' The new polygon takes the current user pen colour and a fixed width of 2, and goes
              ' into OL_User_Polygons, which is the layer the edit branch below reads from.
              Dim vl As New WebTile.Steuerung.Vieleck(lpa, "")
              vl.Linienfarbe = Me._User_Pen_Color
              vl.Linienstaerke = 2

              Me.OL_User_Polygons.Vielecke.Add(vl)

              Me._User_Drawing = False

            ' A vertex is committed only while a drag is active and user geometries are shown. Its
            ' new position comes from _User_Point_Current, the last tracked mouse position, not
            ' from e.
            Case clsMap.eMapFunction.EditFeatures
              If Me._User_Drawing Then
                If Me.IsShowUserGeometrien = True Then
                  Dim pt As WebTile.Geometrie.PunktLatLng = Me.MapControl.NachKoordinate(Me._User_Point_Current.X, Me._User_Point_Current.Y)

                  ' An _User_Edit_Point_Index of -1 means no vertex was picked. It is reset to -1
                  ' after the commit, so the next release does not move the same vertex again.
                  If Me._User_Edit_Point_Index > -1 Then
                    Select Case Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Type
                      Case GIS.Geometrieart.Punkt
                        ' Feature_Index picks the marker in OL_User_Points. The marker is read,
                        ' moved and written back at the same index, and SetUserEditPoints is then
                        ' called with the changed geometry in place.
                        Dim t_marker As WebTile.Steuerung.Markierung = Me.OL_User_Points.Markierungen.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index)
                        t_marker.Position = pt
                        Me.OL_User_Points.Markierungen.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index) = t_marker

                        Me.SetUserEditPoints()

                      Case GIS.Geometrieart.LinienZug
                        Dim t_line As WebTile.Steuerung.Linienzug = Me.OL_User_Lines.Linienzuege.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index)
                        ' For lines, Point_Index picks the vertex inside Punkte of the Linienzug
                        ' chosen by Feature_Index.
                        t_line.Punkte.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index) = pt
                        Me.OL_User_Lines.Linienzuege.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index) = t_line

                        Me.SetUserEditPoints()

                      Case GIS.Geometrieart.Vieleck
                        If TypeOf Me.OL_User_Polygons.Vielecke.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index) Is WebTile.Steuerung.Vieleck Then
                          Dim t_polygon As WebTile.Steuerung.Vieleck = Me.OL_User_Polygons.Vielecke.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index)

                          ' A Hole_Index above -1 means the picked vertex belongs to a hole ring
                          ' in Loecher; otherwise it belongs to the outer ring Punkte.
                          If Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Hole_Index > -1 Then
                            t_polygon.Loecher.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Hole_Index).Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index) = pt
                            ' Rings store their first point again as the last point. Moving index
                            ' 0 therefore also writes the last index; in a 5-point rectangle ring,
                            ' indices 0 and 4 both get pt, and the ring stays closed.
                            If Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index = 0 Then
                              t_polygon.Loecher.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Hole_Index).Item(t_polygon.Loecher.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Hole_Index).Count - 1) = pt
                            End If
                          Else
                            t_polygon.Punkte.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index) = pt
                            If Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index = 0 Then
                              t_polygon.Punkte.Item(t_polygon.Punkte.Count - 1) = pt
                            End If
                          End If
                          Me.OL_User_Polygons.Vielecke.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index) = t_polygon

                          Me.SetUserEditPoints()
                        Else
                          Dim t_polygon As WebTile.Steuerung.Vieleck = Me.OL_User_Polygons.Vielecke.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index)
                          t_polygon.Punkte.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index) = pt
                          If Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Point_Index = 0 Then
                            t_polygon.Punkte.Item(t_polygon.Punkte.Count - 1) = pt
                          End If
                          Me.OL_User_Polygons.Vielecke.Item(Me._User_Edit_Points.Item(Me._User_Edit_Point_Index).Feature_Index) = t_polygon

                          Me.SetUserEditPoints()
                        End If

                    End Select

                    Me._User_Edit_Point_Index = -1
                  End If

                  ' The refresh runs once after the whole commit, even when no vertex was picked.
                  Me.MapControl.Refresh()
                End If
              End If
          End Select
      End Select

      Me.RefreshButtons()
    End Sub

    ''' <summary>
    ''' A new map type drops the cached EPSG value, so the projection is worked out again for the
    ''' new map, and the map name in the status bar is updated.
    ''' </summary>
    Private Sub MapControl_OnMapTypeChanged() Handles MapControl.KartenartGeaendert
      Me.MapEPSGVergessen()
      Me.RefreshStatusBar_MapName()
    End Sub

    ''' <summary>
    ''' Events raised before loading finishes are ignored, so the initial zoom setup neither
    ''' overwrites the stored GMap_LastZoomStep nor starts a service selection.
    ''' </summary>
    Private Sub MapControl_OnMapZoomChanged() Handles MapControl.ZoomGeaendert
      If Not Me._IsLoaded Then Exit Sub

      Me._App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "GMap_LastZoomStep", CStr(Me.MapControl.Zoom))

      Me.DienstwahlAnstossen()
    End Sub

    ''' <summary>
    ''' Selection is only scheduled for a clsWMSGruppenDienst. Stop followed by Start restarts the
    ''' interval, so a fast run of zoom steps leads to a single tick after the last one.
    ''' </summary>
    Private Sub DienstwahlAnstossen()
      If Not Me._IsLoaded Then Exit Sub
      If Me._DienstwahlLaeuft Then Exit Sub
      If Me.MapControl Is Nothing Then Exit Sub
      If Not TypeOf Me.MapControl.Dienst Is GIS.clsWMSGruppenDienst Then Exit Sub

      ' Timer einsetzen
      ' neue Kacheln sollen erst geladen werden, wenn der Kartenbenutzer pausiert
      Me.TimerDienstwahl.Stop()
      Me.TimerDienstwahl.Start()
    End Sub

    ''' <summary>
    ''' A view rectangle is rejected if it equals Leer, has no positive width or height, has a NaN
    ''' centre, or reaches beyond latitude ±90 or longitude ±180. For example, a rectangle with Oben
    ''' 91 returns False.
    ''' </summary>
    Private Function IstAusschnittBrauchbar(Ausschnitt As WebTile.Geometrie.RechteckLatLng) As Boolean
      If Ausschnitt = WebTile.Geometrie.RechteckLatLng.Leer Then Return False
      If Ausschnitt.Breite <= 0 OrElse Ausschnitt.Hoehe <= 0 Then Return False
      If Double.IsNaN(Ausschnitt.Lat) OrElse Double.IsNaN(Ausschnitt.Lng) Then Return False
      If Ausschnitt.Oben > 90 OrElse Ausschnitt.Unten < -90 Then Return False
      If Ausschnitt.Links < -180 OrElse Ausschnitt.Rechts > 180 Then Return False

      Return True
    End Function

    ''' <summary>
    ''' When the service gives no usable range (max not above min), the map limits are left alone.
    ''' The current zoom is clamped before the new limits are set; for example, zoom 20 with MaxZoom
    ''' 18 becomes 18.
    ''' </summary>
    Private Sub UebernimmZoomgrenzen(Dienst As WebTile.Provider.WebTileProvider)
      If Dienst Is Nothing OrElse Me.MapControl Is Nothing Then Exit Sub

      Dim t_max As Integer = Dienst.MaxZoom
      Dim t_min As Integer = Dienst.MinZoom
      If t_max <= t_min Then Exit Sub

      If Me.MapControl.Zoom > t_max Then Me.MapControl.Zoom = t_max
      If Me.MapControl.Zoom < t_min Then Me.MapControl.Zoom = t_min

      Me.MapControl.MaxZoom = t_max
      Me.MapControl.MinZoom = t_min
    End Sub

    ''' <summary>
    ''' Runs a selection straight away rather than through the timer. Only a RasterWechsel is acted
    ''' on, and only while the group is still the active service; a DienstWechsel result changes
    ''' nothing here.
    ''' </summary>
    Private Sub DienstwahlVorbereiten(Dienst As WebTile.Provider.WebTileProvider)
      Dim t_Gruppe As GIS.clsWMSGruppenDienst
      t_Gruppe = TryCast(Dienst, GIS.clsWMSGruppenDienst)
      If t_Gruppe Is Nothing Then Exit Sub
      If Me.MapControl Is Nothing Then Exit Sub

      If Me._DienstwahlLaeuft Then Exit Sub
      If Not Me._IsLoaded Then Exit Sub

      If Not Me.IstAusschnittBrauchbar(Me.MapControl.Ausschnitt) Then Exit Sub

      ' The flag is set before Try and cleared in Finally, so an exception from Aktualisiere
      ' cannot leave later selections blocked.
      Me._DienstwahlLaeuft = True
      ' The view is copied once, so that Aktualisiere and RasterErneuern both work on the same
      ' rectangle even if the map moves in between.
      Dim t_Ausschnitt As WebTile.Geometrie.RechteckLatLng = Me.MapControl.Ausschnitt
      Try
        Dim t_Wechsel As GIS.clsWMSGruppenDienst.eWechsel
        Dim t_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Me.FundpunktBundesland()
        ' The Fundpunkt value is used when it is non-zero, and MassgeblichesBundesland otherwise;
        ' the last argument tells Aktualisiere which of the two it got.
        t_Wechsel = t_Gruppe.Aktualisiere(t_Ausschnitt, Me.MapControl.Width, Me.MapControl.Height, Me._Bundesland, If(t_Bundesland <> 0, t_Bundesland, Me.MassgeblichesBundesland()), t_Bundesland <> 0)
        If t_Wechsel = GIS.clsWMSGruppenDienst.eWechsel.RasterWechsel AndAlso Me.MapControl.Dienst Is t_Gruppe Then
          Me.MapControl.RasterErneuern(t_Ausschnitt)
        End If

      Catch ex As Exception
        Me._App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.UserControls", "frmMapWebTile", "DienstwahlVorbereiten", 0, 0, "", False)

      Finally
        Me._DienstwahlLaeuft = False
        ' The cached EPSG value is forgotten after every attempt, because the active raster or
        ' service may have changed.
        Me.MapEPSGVergessen()
      End Try
    End Sub

    ''' <summary>
    ''' The timer is stopped first, so each restart from DienstwahlAnstossen yields exactly one
    ''' tick.
    ''' </summary>
    Private Sub TimerDienstwahl_Tick(sender As Object, e As EventArgs) Handles TimerDienstwahl.Tick
      Me.TimerDienstwahl.Stop()

      If Me._DienstwahlLaeuft Then Exit Sub
      ' für Overview nicht relevant
      If Me._MapModus = clsMap.eMapModus.OverviewMap Then Exit Sub

      Dim t_Gruppe As GIS.clsWMSGruppenDienst
      t_Gruppe = TryCast(Me.MapControl.Dienst, GIS.clsWMSGruppenDienst)
      If t_Gruppe Is Nothing Then Exit Sub

      If Not Me.IstAusschnittBrauchbar(Me.MapControl.Ausschnitt) Then
        ' An unusable view is recorded on the group with its centre and size to four decimals, so
        ' the reason no service was chosen can be read later.
        t_Gruppe.MerkeVonAussen("Nicht gewählt: der Kartenausschnitt taugt nicht als Grundlage (" & Me.MapControl.Ausschnitt.Lng.ToString("F4") & " / " & Me.MapControl.Ausschnitt.Lat.ToString("F4") & ", " & Me.MapControl.Ausschnitt.Breite.ToString("F4") & " x " & Me.MapControl.Ausschnitt.Hoehe.ToString("F4") & ").")
        Exit Sub
      End If

      Me._DienstwahlLaeuft = True
      Dim t_Ausschnitt As WebTile.Geometrie.RechteckLatLng = Me.MapControl.Ausschnitt
      Try
        Dim t_Wechsel As GIS.clsWMSGruppenDienst.eWechsel
        Dim t_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Me.FundpunktBundesland()
        t_Wechsel = t_Gruppe.Aktualisiere(t_Ausschnitt, Me.MapControl.Width, Me.MapControl.Height, Me._Bundesland, If(t_Bundesland <> 0, t_Bundesland, Me.MassgeblichesBundesland()), t_Bundesland <> 0)
        ' On DienstWechsel, the new zoom limits are adopted before NeuLaden, so any clamped zoom
        ' is already in place when the map reloads. RasterWechsel only renews the raster for the
        ' copied view, and any other result does nothing.
        Select Case t_Wechsel
          Case GIS.clsWMSGruppenDienst.eWechsel.DienstWechsel
            Me.UebernimmZoomgrenzen(t_Gruppe)
            Me.MapControl.NeuLaden()
            Me.MapControl.Invalidate()
            Me.RefreshStatusBar_MapName()

          Case GIS.clsWMSGruppenDienst.eWechsel.RasterWechsel
            Me.MapControl.RasterErneuern(t_Ausschnitt)
            Me.RefreshStatusBar_MapName()
        End Select

      Catch ex As Exception
        Me._App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.UserControls", "frmMapWebTile", "TimerDienstwahl_Tick", 0, 0, "", False)

      Finally
        Me._DienstwahlLaeuft = False
        Me.MapEPSGVergessen()

        ' neu malen ist bei einem Dienstwechsel zwingend, aber auch bei einem Rasterwechsel sinnvoll -
        ' denn dann haben wir in den Teilbildern die überlagernden, erneut geladene Kacheln erst richtig angezeigt
        If Not Me.IsDisposed AndAlso Me.MapControl IsNot Nothing Then
          Me.MapControl.Invalidate()
        End If
      End Try
    End Sub

    ''' <summary>
    ''' The target centre is computed as Oben minus half of Hoehe and Links plus half of Breite. For
    ''' example, Oben 54, Hoehe 2, Links 10, Breite 4 gives latitude 53 and longitude 12. A result
    ''' of 0 or Bundesgebiet, or an exception, falls back to the overload without a target.
    ''' </summary>
    Private Function MassgeblichesBundesland(Ziel As WebTile.Geometrie.RechteckLatLng) As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
      If Me._Bundesland IsNot Nothing AndAlso Ziel <> WebTile.Geometrie.RechteckLatLng.Leer Then
        Try
          Dim t_Lat As Double = Ziel.Oben - (Ziel.Hoehe / 2)
          Dim t_Lng As Double = Ziel.Links + (Ziel.Breite / 2)
          Dim pt As New NetTopologySuite.Geometries.Coordinate(t_Lng, t_Lat)
          Dim t_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Me._Bundesland.BundeslandFromPoint(pt, cProj4WGS)
          If t_Bundesland <> 0 AndAlso t_Bundesland <> NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bundesgebiet Then Return t_Bundesland

        Catch ex As Exception
        End Try
      End If

      Return Me.MassgeblichesBundesland()
    End Function

    ''' <summary>
    ''' The sources are tried in a fixed order: map centre in WGS, then Fundpunkt in its own PROJ4,
    ''' then _Bundesland.Bundesland, then MV. At each step 0 and Bundesgebiet count as no answer,
    ''' and exceptions are swallowed so the next source is tried.
    ''' </summary>
    Private Function MassgeblichesBundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
      ' Karte zuerst
      If Me._Bundesland IsNot Nothing AndAlso Me.MapControl IsNot Nothing Then
        Try
          Dim pt As WebTile.Geometrie.PunktLatLng = Me.MapControl.Position
          If pt.Lat <> 0 OrElse pt.Lng <> 0 Then
            Dim c As New NetTopologySuite.Geometries.Coordinate(pt.Lng, pt.Lat)
            Dim t_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Me._Bundesland.BundeslandFromPoint(c, cProj4WGS)
            If t_Bundesland <> 0 AndAlso t_Bundesland <> NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bundesgebiet Then Return t_Bundesland
          End If

        Catch ex As Exception
        End Try
      End If

      ' ggf. Fundpunkt
      If Me._Bundesland IsNot Nothing AndAlso Me._Fundpunkt IsNot Nothing Then
        If Me._Fundpunkt.X <> 0 OrElse Me._Fundpunkt.Y <> 0 Then
          Try
            Dim c As New NetTopologySuite.Geometries.Coordinate(Me._Fundpunkt.X, Me._Fundpunkt.Y)
            Dim t_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Me._Bundesland.BundeslandFromPoint(c, Me._Fundpunkt.PROJ4)
            If t_Bundesland <> 0 AndAlso t_Bundesland <> NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bundesgebiet Then Return t_Bundesland
          Catch ex As Exception
          End Try
        End If
      End If

      ' ggf. das gewählte BL
      If Me._Bundesland IsNot Nothing Then If Me._Bundesland.Bundesland <> 0 AndAlso Me._Bundesland.Bundesland <> NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bundesgebiet Then Return Me._Bundesland.Bundesland

      ' falls immer noch nichts: auf MV zurückfallen
      Return NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.MV
    End Function

    ''' <summary>
    ''' Returns 0 when there is no _Bundesland or Fundpunkt, when the point lies at (0,0), when the
    ''' lookup gives Bundesgebiet, or on an exception. Callers read 0 as no usable Fundpunkt result.
    ''' </summary>
    Private Function FundpunktBundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
      If Me._Bundesland Is Nothing OrElse Me._Fundpunkt Is Nothing Then Return 0
      If Me._Fundpunkt.X = 0 AndAlso Me._Fundpunkt.Y = 0 Then Return 0

      Try
        Dim c As New NetTopologySuite.Geometries.Coordinate(Me._Fundpunkt.X, Me._Fundpunkt.Y)
        Dim t_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Me._Bundesland.BundeslandFromPoint(c, Me._Fundpunkt.PROJ4)
        If t_Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Bundesgebiet Then Return 0
        Return t_Bundesland

      Catch ex As Exception
        Return 0
      End Try
    End Function

    ''' <summary>
    ''' The access token is put on the service before tiles are requested. The view is remembered
    ''' only while nothing is being drawn, so a drag in progress does not change _Last_ViewArea.
    ''' </summary>
    Private Sub MapControl_OnTileLoadStart() Handles MapControl.LadenBegonnen
      If Me.MapControl.Dienst IsNot Nothing AndAlso Me.MapControl.Dienst.Zugang IsNot Nothing Then
        Me.MapControl.Dienst.Zugang.Marke = Me.Application.AuthServer_AccessToken
      End If

      If Not Me._User_Drawing Then
        Me._Last_ViewArea = Me.MapControl.Ausschnitt
      End If

      Me.RefreshStatus()

      ' Enabling only when the timer is off makes the overview icon update once after a burst of
      ' load starts, not once per event.
      If Not Me.TimerOverViewIcon.Enabled Then Me.TimerOverViewIcon.Enabled = True

      Me.StatusText(eBars.Region) = "Zoomstufe: " & Me.MapControl.Zoom
    End Sub

    ''' <summary>
    ''' The timer disables itself, so UpdateOverViewMapIcon runs once per enabling.
    ''' </summary>
    Private Sub TimerOverViewIcon_Tick(sender As Object, e As EventArgs) Handles TimerOverViewIcon.Tick
      Me.TimerOverViewIcon.Enabled = False
      Me.UpdateOverViewMapIcon()
    End Sub

    ''' <summary>
    ''' Asks for a file name, remembers it, and removes any old file. It then renders the map, works
    ''' out its extent in the map projection and writes a georeferenced image through
    ''' clsGeoRefImage.
    ''' </summary>
    Private Sub SavePicture()
      Dim dlg As New SaveFileDialog
      Dim strFileName As String = ""

      Using dlg
      With dlg
        .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
        .FilterIndex = 1

        ' Only the folder of the last saved file is reused as the starting directory.
        Dim strFile As String = Me._App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", "")
        If strFile <> "" Then
          Dim fi As New System.IO.FileInfo(strFile)
          strFile = fi.DirectoryName
        End If
        .InitialDirectory = strFile

        .Title = "Kartenbild speichern"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.png"

        ' Cancelling leaves through Exit Sub inside Using, so the dialog is still disposed.
        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        strFile = .FileName

        If strFile = "" Then Exit Sub
      End With

      strFileName = dlg.FileName
      End Using

      ' The path is stored before the export, so it is kept even if saving fails later.
      Me._App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "LastSavePictureFile", strFileName)

      System.Windows.Forms.Application.DoEvents()

      ' An existing file is deleted first; if it is still there afterwards, the export is
      ' abandoned with an error message.
      If System.IO.File.Exists(strFileName) Then
        System.IO.File.Delete(strFileName)
        If System.IO.File.Exists(strFileName) Then
          NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kartenbild nicht exportiert", "Das Kartenbild konnte nicht exportiert werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If
      End If

      Dim m_Bild As Image = Me.MapControl.AlsBild

      ' Koordinatenbereich
      Dim min As WebTile.Geometrie.PunktLatLng = Me.MapControl.NachKoordinate(0, 0)
      Dim max As WebTile.Geometrie.PunktLatLng = Me.MapControl.NachKoordinate(Me.MapControl.Width, Me.MapControl.Height)
      Dim dblMinX As Double = min.Lng
      Dim dblMinY As Double = min.Lat
      Dim dblMaxX As Double = max.Lng
      Dim dblMaxY As Double = max.Lat
      Dim strProjc As String = Me.MapPROJ4

      ' strProjc könnte hier schon EPSG:4326 sein, dann fragen wir nicht den Netobjects-Provider danach
      If strProjc.Trim = "" OrElse strProjc = cProj4WGS Then
        strProjc = cProj4WGS

      Else
        ' Projection.ProjectPoint() benötigt den Parameter saTo als PROJ4
        If Not Me._App.NetObjects.Projection.ProjectPoint(dblMinX, dblMinY, cProj4WGS, strProjc) OrElse
            Not Me._App.NetObjects.Projection.ProjectPoint(dblMaxX, dblMaxY, cProj4WGS, strProjc) Then
          ' wiederherstellen und mit eindeutigen Daten aufmachen
          dblMinX = min.Lng
          dblMinY = min.Lat
          dblMaxX = max.Lng
          dblMaxY = max.Lat
          strProjc = cProj4WGS
        End If
      End If

      Dim t As GIS.clsGeoRefImage
      t = New GIS.clsGeoRefImage(m_Bild, dblMinX, dblMaxY, dblMaxX, dblMinY)
      t.PROJ4 = strProjc

      ' Koordinatenbereich: dblMinX und dblMaxY sind der obere linke Punkt
      Select Case t.Save(strFileName, True, True)
        Case True
          NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kartenbild exportiert", "Das Kartenbild wurde exportiert.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        Case Else
          NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kartenbild nicht exportiert", "Das Kartenbild konnte nicht exportiert werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      End Select

      ' The image and the georeferenced wrapper are both disposed, whatever the outcome of the
      ' save.
      If m_Bild IsNot Nothing Then
        m_Bild.Dispose()
        m_Bild = Nothing
      End If

      If t IsNot Nothing Then
        t.Dispose()
        t = Nothing
      End If
    End Sub

    ''' <summary>
    ''' Builds the origin text from the service, the zoom, the visible tiles and
    ''' KachelanschriftBei(Nothing), and shows it in a read-only dialog.
    ''' </summary>
    Private Sub ShowLastURL()
      Dim t_Herkunft As String = GIS.clsWebTileDienste.Kartenherkunft(Me.MapControl.Dienst, Me.MapControl.Zoom, Me.MapControl.SichtbareKacheln, Me.MapControl.KachelanschriftBei(Nothing))

      Using frm As New Standard.Components.Forms.DevEx.frmInputExt
        With frm
          .Text = "Herkunft des Kartenbildes"
          .Caption = "Herkunft des Kartenbildes"
          .Value = t_Herkunft
          .IsReadOnly = True
          .Height = 300
          .Width = 700
          .IsSelectOnShow = False
          .ShowDialog(Me)
        End With
      End Using
    End Sub
  End Class
End Namespace
#Enable Warning BC42105
#Enable Warning IDE1006 ' Benennungsstile
