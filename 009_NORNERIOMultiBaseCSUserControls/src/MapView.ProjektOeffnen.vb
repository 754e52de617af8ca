' Converts between the map's overlays and a JSON map project. The export helpers turn an overlay's
' polygons, lines and markers into WKT objects with their attribute fields, capture its style, and
' express data files relative to the project file. Projekt_Oeffnen reads a project and replaces
' the current overlays. It first registers every layer through Projekt_EbeneVormerken so that a
' single RefreshMap call loads them all. A second pass then applies styles, checks for missing
' records and orders the loaded layers. Problems that do not stop opening are collected in one
' Maengel list and shown together at the end.
Imports System.IO

Partial Public Class MapView
   Inherits DevExpress.XtraEditors.XtraUserControl



   ''' <summary>
   ''' Flattens an overlay into project objects in a fixed order: polygons first, then lines, then
   ''' markers. Coordinates are written as X = Lng and Y = Lat in SRID 4326. An overlay without
   ''' content yields an empty list rather than Nothing.
   ''' </summary>
   Private Function Projekt_Objekte(ByVal oOverlay As Standard.GIS.clsMapOverlay) As List(Of clsKartenprojektObjekt)
      Dim Ergebnis As List(Of clsKartenprojektObjekt) = New List(Of clsKartenprojektObjekt)()
      If oOverlay.Overlay Is Nothing Then Return Ergebnis
      Dim factory = NetTopologySuite.NtsGeometryServices.Instance.CreateGeometryFactory(4326)
      For Each vieleck In oOverlay.Overlay.Vielecke
         Dim Ring = Projekt_Ring(factory, vieleck.Punkte)
         ' A polygon whose outer ring is degenerate is dropped entirely, while a degenerate hole
         ' is only left out of its polygon.
         If Ring Is Nothing Then Continue For
         Dim Loecher As New List(Of NetTopologySuite.Geometries.LinearRing)()
         For Each Loch In vieleck.Loecher
            Dim LochRing = Projekt_Ring(factory, Loch)
            If LochRing IsNot Nothing Then Loecher.Add(LochRing)
         Next
         Ergebnis.Add(Projekt_Objekt(factory.CreatePolygon(Ring, Loecher.ToArray()), vieleck.Name, vieleck.Tag))
      Next
      For Each zug In oOverlay.Overlay.Linienzuege
         ' A line needs at least two points to form a valid LineString; shorter ones are skipped
         ' silently.
         If zug.Punkte.Count < 2 Then Continue For
         Dim coords = zug.Punkte.Select(Function(p) New NetTopologySuite.Geometries.Coordinate(p.Lng, p.Lat)).ToArray()
         Ergebnis.Add(Projekt_Objekt(factory.CreateLineString(coords), zug.Name, zug.Tag))
      Next
      For Each ma In oOverlay.Overlay.Markierungen
         Dim Punkt = factory.CreatePoint(New NetTopologySuite.Geometries.Coordinate(ma.Position.Lng, ma.Position.Lat))
         ' For markers, the Hinweis text serves as the object's name.
         Ergebnis.Add(Projekt_Objekt(Punkt, ma.Hinweis, ma.Tag))
      Next
      Return Ergebnis
   End Function

   ''' <summary>
   ''' Returns Nothing for fewer than three points. Example: A,B,C gets closed to A,B,C,A (4
   ''' coordinates, kept), but an already closed A,B,A stays at 3 coordinates and is rejected.
   ''' </summary>
   Private Function Projekt_Ring(ByVal oFactory As NetTopologySuite.Geometries.GeometryFactory, ByVal Punkte As List(Of Standard.WebTile.Geometrie.PunktLatLng)) As NetTopologySuite.Geometries.LinearRing
      If Punkte Is Nothing OrElse Punkte.Count < 3 Then Return Nothing
      Dim Coords = Punkte.Select(Function(p) New NetTopologySuite.Geometries.Coordinate(p.Lng, p.Lat)).ToList()
      ' Geschlossen exportieren.
      If Not Coords(0).Equals2D(Coords(Coords.Count - 1)) Then Coords.Add(Coords(0).Copy())
      ' Mit Schlusspunkt hinzu: 4 Punkte = 3 eindeutige Punkte. Alles darunter ist entartet.
      If Coords.Count < 4 Then Return Nothing
      Return oFactory.CreateLinearRing(Coords.ToArray())
   End Function

   ''' <summary>
   ''' Serialises the geometry as WKT and turns the Tag into data Projekt_ObjekteEinfuegen can
   ''' rebuild. A DataRow becomes string fields, and a String becomes Kennung. Any other Tag type is
   ''' not carried over.
   ''' </summary>
   Private Function Projekt_Objekt(ByVal oGeometrie As NetTopologySuite.Geometries.Geometry, ByVal Name As String, ByVal Tag As Object) As clsKartenprojektObjekt
      Dim Ergebnis As clsKartenprojektObjekt = New clsKartenprojektObjekt With {.WKT = oGeometrie.AsText(), .Name = If(Name, "")}
      If TypeOf Tag Is DataRow Then
         Dim Zeile = DirectCast(Tag, DataRow)
         For Each Spalte As DataColumn In Zeile.Table.Columns
            Dim Wert = Zeile(Spalte)
            ' Byte array columns are skipped, so binary data never reaches the project file.
            If TypeOf Wert Is Byte() Then Continue For
            Ergebnis.Felder(Spalte.ColumnName) = If(Wert Is DBNull.Value, "", Convert.ToString(Wert))
         Next
      ElseIf TypeOf Tag Is String Then
         Ergebnis.Kennung = CStr(Tag)
      End If
      Return Ergebnis
   End Function

   ''' <summary>
   ''' Captures an overlay's display settings in storable form. Colours are stored as ARGB integers,
   ''' enum-like settings as their ToString text, and the font as name, point size and style text.
   ''' </summary>
   Private Function Stil_Erfassen(ByVal oOverlay As Standard.GIS.clsMapOverlay) As clsKartenprojektStil
      Dim Ergebnis As New clsKartenprojektStil
      With oOverlay
         Ergebnis.Bezeichnung = .Caption
         Ergebnis.Sichtbar = .IsVisible
         Ergebnis.Treffer = .IsHitTestEnabled
         Ergebnis.Zentrumspunkte = .IsShowCenterPoints
         Ergebnis.Beschriftung = .IsLabelFeatures
         Ergebnis.Beschriftungsfeld = .LabelField
         Ergebnis.Schriftart = .LabelFont.Name
         Ergebnis.Schriftgroesse = .LabelFont.SizeInPoints
         Ergebnis.Schriftstil = .LabelFont.Style.ToString()
         Ergebnis.Schriftfarbe = .LabelColor.ToArgb()
         Ergebnis.Linienfarbe = .LineColor.ToArgb()
         Ergebnis.Linienstaerke = .LineWidth
         Ergebnis.Linienart = .LineDashStyle.ToString()
         Ergebnis.Fuellfarbe = .FillColor.ToArgb()
         Ergebnis.Flaechenfuellung = .DrawPolygonFill
         Ergebnis.Transparenz = .Transparenz
         Ergebnis.Nadel = .Marker.ToString()
         Ergebnis.Symbol = .Icon.ToString()
         Ergebnis.Fundpunkt = .IconFundpunkt.ToString()
         Ergebnis.Symbolgroesse = .IconSize.ToString()
         Ergebnis.Verlauf = .IconVerlauf
         Ergebnis.Symboldatei = .IconFile
      End With
      Return Ergebnis
   End Function

   ''' <summary>
   ''' Returns the path of Datei relative to the project file's folder, or "" when no relative form
   ''' exists. That covers a blank input, a different URI scheme, an absolute result from
   ''' MakeRelativeUri, or any exception (including a Nothing argument).
   ''' </summary>
   Private Shared Function Projekt_RelativerPfad(ByVal Datei As String, ByVal Projektdatei As String) As String
      Try
         If Datei.Trim() = "" Then Return ""
         ' The trailing separator makes Uri treat the base as a folder. Without it, the last
         ' folder name would count as a file name and the relative path would lose a level.
         Dim oBasis As New Uri(Path.GetDirectoryName(Path.GetFullPath(Projektdatei)) & Path.DirectorySeparatorChar)
         Dim oZiel As New Uri(Path.GetFullPath(Datei))
         If Not String.Equals(oBasis.Scheme, oZiel.Scheme, StringComparison.OrdinalIgnoreCase) Then Return ""
         Dim oRelativ = oBasis.MakeRelativeUri(oZiel)
         If oRelativ.IsAbsoluteUri Then Return ""
         ' MakeRelativeUri returns an escaped URI with forward slashes, so for example %20 is
         ' turned back into a space and slashes become the platform separator.
         Return Uri.UnescapeDataString(oRelativ.ToString()).Replace("/"c, Path.DirectorySeparatorChar)
      Catch
         Return ""
      End Try
   End Function

   ''' <summary>
   ''' Returns True once the project has been applied, even if deficiencies were reported. It
   ''' returns False on cancel, an unreadable or too new file, a declined replacement, or an
   ''' exception while building layers.
   ''' </summary>
   Public Function Projekt_Oeffnen(Optional ByVal Datei As String = "") As Boolean
      Dim Projekt As clsKartenprojekt = Nothing
      Dim Maengel As List(Of String) = New List(Of String)()
      ' A blank argument means the user picks the file; cancelling the dialog ends without
      ' changing anything.
      If Datei.Trim() = "" Then
         Using oDialog As New OpenFileDialog()
            oDialog.Filter = cProjektFilter
            oDialog.Title = "Kartenprojekt öffnen"
            oDialog.CheckFileExists = True
            Projekt_DialogVorbelegen(oDialog)
            If Not oDialog.ShowDialog(Me) = DialogResult.OK Then Return False
            Datei = oDialog.FileName
         End Using
      End If
      Try
         ' Any read or parse failure is only logged here. Projekt then stays Nothing and is
         ' reported by the check that follows.
         Projekt = System.Text.Json.JsonSerializer.Deserialize(Of clsKartenprojekt)(File.ReadAllText(Datei), NORNERIO.Standard.Components.clsJsonSchreibweise.Eingerueckt)
      Catch ex As Exception
         _App.AddErrorLog(ex.Message, cRegistryName, "MapView", "Projekt_Oeffnen", 0, 0, "", False)
      End Try
      ' Ansicht and Ebenen are dereferenced unguarded later, so a project lacking either is
      ' treated as unreadable.
      If Projekt Is Nothing OrElse Projekt.Ansicht Is Nothing OrElse Projekt.Ebenen Is Nothing Then
         Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Kein lesbares Kartenprojekt", $"Die Datei {Path.GetFileName(Datei)} ist kein lesbares Kartenprojekt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
         Return False
      End If
      ' Only format 1 or lower is understood; a higher number is refused before the current map is
      ' touched.
      If Projekt.Format > 1 Then
         Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Kartenprojekt zu neu", $"Das Kartenprojekt wurde mit einer neueren Fassung geschrieben ({Projekt.Programm}) und kann hier nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
         Return False
      End If
      If MapViewer.Overlays.Count > 0 Then
         ' The default button is No. Anything other than Yes leaves the existing map untouched.
         If Not Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Aktuelle Karte ersetzen?", $"Die aktuelle Karte mit {MapViewer.Overlays.Count}{If(MapViewer.Overlays.Count = 1, " Layer", " Layern")} wird durch das Kartenprojekt ersetzt.{Environment.NewLine}{Environment.NewLine}Möchten Sie fortfahren?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then Return False
      End If
      ' The path is remembered only after all checks pass, just before the current map is
      ' replaced.
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastKartenProjekt", Datei)
      Try
         ' CancelImport is reset so that its value after RefreshMap reflects a cancel during this
         ' load alone.
         CancelImport = False
         Me.ClearOverlays()
         Projekt_HintergrundSetzen(Projekt.Ansicht.Hintergrund, Maengel)
         Dim Datenlayer As List(Of String) = If(Projekt.Ansicht.Datenlayer, New List(Of String)())
         For Each Layer_Key In MapViewer.OverlayMapKeys
            Dim LK = Layer_Key
            Dim IstDatenlayer = Datenlayer.Exists(Function(o) o = LK)
            ' Overlay maps listed in Datenlayer become visible; all others are hidden.
            MapViewer.IsOverlayVisible(Layer_Key) = IstDatenlayer
         Next
         Datenlayerliste_Setzen(Datenlayer)
         MapViewer.IsShowRaster = Projekt.Ansicht.Raster
         MapViewer.IsShowKachelgrenzen = Projekt.Ansicht.Kachelgrenzen
         ' Each project layer is linked to the key it was registered under. Layers that could not
         ' be registered get no entry and are skipped in the second pass.
         Dim EbeneZuLayerKey As Dictionary(Of clsKartenprojektEbene, String) = New Dictionary(Of clsKartenprojektEbene, String)()
         For Each Ebene In Projekt.Ebenen
            If Ebene Is Nothing Then Continue For
            Dim Layer_Key = Projekt_EbeneVormerken(Ebene, Datei, Maengel)
            If Layer_Key <> "" Then EbeneZuLayerKey(Ebene) = Layer_Key
         Next
         ' This single refresh loads everything registered in the loop above. Styling and ordering
         ' must wait until afterwards, because the overlays do not exist before it.
         Me.RefreshMap(False, True, False)
         ' If the user cancelled the load, layers that are absent are an expected result and are
         ' not listed as deficiencies.
         Dim Zurueckgenommen As Boolean = Me.CancelImport
         Dim iPosition As Integer = 0
         For Each Ebene In Projekt.Ebenen
            If Ebene Is Nothing OrElse Not EbeneZuLayerKey.ContainsKey(Ebene) Then Continue For
            Dim Layer_Key = EbeneZuLayerKey(Ebene)
            ' A negative position means no overlay exists for the key, so the layer failed to
            ' load.
            If MapViewer.OverlayPosition(Layer_Key) < 0 Then
               If Not Zurueckgenommen Then Maengel.Add($"{Projekt_Zitat(Ebene)} konnte nicht geladen werden.")
               Continue For
            End If
            Stil_Anwenden(Me.LayerProperties(Layer_Key), Ebene.Stil)
            Projekt_FehlendePruefen(Ebene, Me.LayerProperties(Layer_Key), Maengel)
            ' iPosition counts only loaded layers, so they keep the project's order at consecutive
            ' positions starting at 0.
            MapViewer.MoveLayer(Layer_Key, iPosition)
            iPosition += 1
         Next
         Me.RefreshMap(False, False, False)
         ' The saved centre and zoom are applied last, after all layers have been loaded and
         ' arranged.
         MapViewer.SetzeAnsicht(Projekt.Ansicht.X, Projekt.Ansicht.Y, Projekt.Ansicht.Zoom)
      Catch ex As Exception
         _App.AddErrorLog(ex.Message, cRegistryName, "MapView", "Projekt_Oeffnen", 0, 0, "", False)
         Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Kartenprojekt nicht vollständig geöffnet", $"Das Kartenprojekt konnte nicht vollständig geöffnet werden.{Environment.NewLine}{Environment.NewLine}{ex.Message}", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
         Return False
      End Try
      ' All non-fatal problems are shown together in a single bulleted message.
      If Maengel.Count > 0 Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Kartenprojekt unvollständig", $"Das Kartenprojekt ist geöffnet, aber nicht vollständig:{Environment.NewLine}{Environment.NewLine}{String.Join(Environment.NewLine, Maengel.Select(Function(s) "• " & s))}", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
      Return True
   End Function

   ''' <summary>
   ''' A blank or "0" key means no background. An unknown or excluded provider keeps the current
   ''' background and adds a deficiency instead of failing.
   ''' </summary>
   Private Sub Projekt_HintergrundSetzen(ByVal Kennung As String, ByVal Maengel As List(Of String))
      If Kennung Is Nothing OrElse Kennung.Trim() = "" OrElse Kennung.Trim() = "0" Then
         MapViewer.SetzeHintergrund(Nothing)
         Return
      End If
      Dim Provider = MapViewer.Maps.Finde(Kennung)
      If Provider Is Nothing OrElse _App.ExcludeGMapMaps.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Kennung)) Then
         Maengel.Add("Der Kartenhintergrund des Projekts steht hier nicht zur Verfügung; es bleibt beim bisherigen.")
         Return
      End If
      MapViewer.SetzeHintergrund(Provider)
   End Sub

   ''' <summary>
   ''' Registers a layer for loading and returns the lowercased target key, or "" if the layer
   ''' cannot be loaded. An unknown or missing Quelle falls back to Geometrien. The returned key is
   ''' always the target key, even where a fresh random GUID is used internally to queue the IDs.
   ''' </summary>
   Private Function Projekt_EbeneVormerken(ByVal oEbene As clsKartenprojektEbene, ByVal Projektdatei As String, ByVal Maengel As List(Of String)) As String
      Dim Zielschluessel As String = If(oEbene.Schluessel, "").Trim().ToLower()
      Dim Quelle As eKartenQuelle
      Dim IDs As List(Of String) = If(oEbene.IDs, New List(Of String)())
      If Zielschluessel = "" Then Return ""
      If Not [Enum].TryParse(oEbene.Quelle, Quelle) Then Quelle = eKartenQuelle.Geometrien
      Select Case Quelle
         Case eKartenQuelle.Beobachtungen
            For Each id In IDs
               ' IDs that are not GUIDs are ignored rather than reported.
               If Standard.Components.clsGlobalFunctions.IsGUID(id) Then Add_GUID_Daten(Zielschluessel, id)
            Next
            Return Zielschluessel
         Case eKartenQuelle.Orte
            Dim Layer_Key As String = Guid.NewGuid().ToString().ToLower()
            _Layer_GUID_Ort(Layer_Key) = IDs.Where(Function(s) Standard.Components.clsGlobalFunctions.IsGUID(s)).Select(Function(s) Standard.Components.clsGlobalFunctions.FormatGUID_Std(s)).ToList()
            _Layer_Zielschluessel(Layer_Key) = Zielschluessel
            Return Zielschluessel
         Case eKartenQuelle.GeographischeElemente
            Dim Layer_Key As String = Guid.NewGuid().ToString().ToLower()
            Dim Liste As List(Of Integer) = New List(Of Integer)()
            For Each id In IDs
               Dim iID As Integer
               ' Parsing uses the invariant culture, so "1.000" or "abc" are dropped instead of
               ' being read with local number formats.
               If Integer.TryParse(id, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, iID) Then Liste.Add(iID)
            Next
            _Layer_ID_GeographicItem(Layer_Key) = Liste
            _Layer_Zielschluessel(Layer_Key) = Zielschluessel
            Return Zielschluessel
         Case eKartenQuelle.Shape, eKartenQuelle.GeoPackage, eKartenQuelle.GPX, eKartenQuelle.KML
            ' File-based layers are refused in the Home edition and any lower app type.
            If Not (_App.Version.AppType > BaseClasses.clsEnums.eAppType.Home) Then
               Maengel.Add($"{Projekt_Zitat(oEbene)} stammt aus einer Datei; Dateien lassen sich in dieser Ausgabe nicht laden.")
               Return ""
            End If
            Dim Datei As String = Projekt_DateiFinden(oEbene, Projektdatei)
            If Datei = "" Then
               Maengel.Add($"{Projekt_Zitat(oEbene)}: Die Datei {oEbene.Datei} ist nicht mehr vorhanden.")
               Return ""
            End If
            If Quelle = eKartenQuelle.Shape Then
               ' The file-to-target-key mapping is entered before the load call and removed again
               ' if the load fails, so no stale entry is left behind.
               _Datei_Zielschluessel(Datei.Trim().ToLower()) = Zielschluessel
               If Not Add_ShapeFile(Datei) Then
                  _Datei_Zielschluessel.Remove(Datei.Trim().ToLower())
                  Return ""
               Else
                  Return Zielschluessel
               End If
            ElseIf Quelle = eKartenQuelle.GPX OrElse Quelle = eKartenQuelle.KML Then
               Dim FeatureSet As String = If(oEbene.FeatureSet, "").Trim().ToLower()
               ' GPX and KML map the combination of file and feature set, for example
               ' "c:\a.gpx|tracks", because one file can supply several layers.
               _Datei_Zielschluessel($"{Datei.Trim().ToLower()}|{FeatureSet}") = Zielschluessel
               If Not Add_XMLGeometrie(Datei, FeatureSet) Then
                  _Datei_Zielschluessel.Remove($"{Datei.Trim().ToLower()}|{FeatureSet}")
                  Maengel.Add($"{Projekt_Zitat(oEbene)}: Der Teil {oEbene.FeatureSet} ist in der Datei {oEbene.Datei} nicht mehr enthalten.")
                  Return ""
               Else
                  Return Zielschluessel
               End If
            Else
               Dim Schluessel As String = $"{Datei.Trim()}|{If(oEbene.FeatureSet, "").Trim().ToLower()}"
               ' A GeoPackage part is only queued here, and a part already queued keeps its first
               ' caption. Success is not checked at this point; the second pass of Projekt_Oeffnen
               ' reports it if no overlay appears.
               If Not _Layer_GeoPackages.ContainsKey(Schluessel) Then _Layer_GeoPackages.Add(Schluessel, Projekt_Bezeichnung(oEbene))
               _Datei_Zielschluessel(Schluessel) = Zielschluessel
               Return Zielschluessel
            End If
         Case Else
            ' Geometry layers carry their objects inside the project and are inserted right away.
            Projekt_ObjekteEinfuegen(Zielschluessel, oEbene.Objekte)
            Return Zielschluessel
      End Select
   End Function

   ''' <summary>
   ''' Rebuilds objects written by Projekt_Objekt. The first pass gathers the union of all field
   ''' names as string columns in one shared table. Example: objects with fields {A} and {B} produce
   ''' columns A and B, and the first object's row has B as DBNull.
   ''' </summary>
   Private Sub Projekt_ObjekteEinfuegen(ByVal LayerKey As String, ByVal Objekte As List(Of clsKartenprojektObjekt))
      If Objekte Is Nothing OrElse Objekte.Count = 0 Then Return
      Dim Tabelle As DataTable = Nothing
      For Each oObjekt In Objekte
         If oObjekt Is Nothing OrElse oObjekt.Felder Is Nothing Then Continue For
         For Each Feldname In oObjekt.Felder.Keys
            ' The table is created only if at least one object has a field, so objects without
            ' fields never get an empty DataRow.
            If Tabelle Is Nothing Then Tabelle = New DataTable()
            If Not Tabelle.Columns.Contains(Feldname) Then Tabelle.Columns.Add(Feldname, GetType(String))
         Next
      Next
      ' Updates are batched, and the Finally block guarantees EndUpdate even if a geometry fails.
      MapViewer.BeginUpdate()
      Try
         For Each oObjekt In Objekte
            If oObjekt Is Nothing OrElse If(oObjekt.WKT, "").Trim() = "" Then Continue For
            Dim Geometrie = _App.NetObjects.GISFunctions.WKTToGeometry(oObjekt.WKT)
            ' Objects with blank or unparseable WKT are skipped without adding a deficiency.
            If Geometrie Is Nothing Then Continue For
            Dim Tag As Object = Nothing
            If Tabelle IsNot Nothing AndAlso oObjekt.Felder IsNot Nothing AndAlso oObjekt.Felder.Count > 0 Then
               Dim Zeile = Tabelle.NewRow()
               For Each Feld In oObjekt.Felder
                  Zeile(Feld.Key) = Feld.Value
               Next
               Tabelle.Rows.Add(Zeile)
               Tag = Zeile
            ElseIf If(oObjekt.Kennung, "") <> "" Then
               Tag = oObjekt.Kennung
            End If
            Add_Geometry(LayerKey, Geometrie, 4326, Tag, If(oObjekt.Name, ""))
         Next
      Finally
         MapViewer.EndUpdate(False)
      End Try
   End Sub

   ''' <summary>
   ''' Applies only to ID-based layers (observations and places). It counts the project's GUIDs,
   ''' normalised and de-duplicated, that are absent from the loaded overlay.
   ''' </summary>
   Private Sub Projekt_FehlendePruefen(ByVal oEbene As clsKartenprojektEbene, ByVal oOverlay As Standard.GIS.clsMapOverlay, ByVal Maengel As List(Of String))
      Dim Quelle As eKartenQuelle
      If Not [Enum].TryParse(oEbene.Quelle, Quelle) Then Return
      If Quelle <> eKartenQuelle.Beobachtungen AndAlso Quelle <> eKartenQuelle.Orte Then Return
      If oEbene.IDs Is Nothing OrElse oEbene.IDs.Count = 0 Then Return
      Dim Vorhandene = Projekt_Kennungen(oOverlay)
      ' If Projekt_Kennungen gives no list, the check is skipped rather than reporting every ID as
      ' missing.
      If Vorhandene Is Nothing Then Return
      Dim Mengeansamt As HashSet(Of String) = New HashSet(Of String)(Vorhandene)
      Dim Fehlend As Integer = oEbene.IDs.Where(Function(s) Standard.Components.clsGlobalFunctions.IsGUID(s)).Select(Function(s) Standard.Components.clsGlobalFunctions.FormatGUID_Std(s)).Distinct().Count(Function(id) Not Mengeansamt.Contains(id))
      If Fehlend = 0 Then Return
      ' The total in the message is the raw ID count, including duplicates and non-GUID entries.
      ' Example: 5 IDs containing one duplicate, with 3 of the 4 distinct GUIDs found, gives "1
      ' von 5".
      Maengel.Add($"{Projekt_Zitat(oEbene)}: {Fehlend:N0} von {oEbene.IDs.Count:N0}{If(Quelle = eKartenQuelle.Beobachtungen, " Beobachtungen", " Orten")} sind nicht mehr vorhanden oder ohne Koordinate.")
   End Sub

End Class
