' Queues GeoPackage layers and shape files for the map, then later loads the queued entries into
' map overlays. It also records place IDs and place GUIDs under generated layer keys, and plots
' one coordinate in every known reference system. Add_GeoPackage and Add_ShapeFile check a file
' and reject entries that are already queued or already on the map. They then record the entry in
' _Layer_GeoPackages or _Layer_Shape_Files plus a file key via Dateischluessel_Festlegen, and
' Add_ShapeFile also keeps the vector set it opened in the _Shape_Vorgelesen cache.
' Add_GeoPackage_Objects and Add_Shape_Objects later drain those queues, take each key back with
' Dateischluessel_Entnehmen, feed every geometry through Add_Geometry, style the overlay and
' register its source with Quelle_Merken. CancelImport is checked on entry, inside the loading
' loops and after each layer, and a cancel makes both loaders drop their whole snapshot of queued
' entries.
Imports System.IO
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars

Partial Public Class MapView
  Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Variablen"

  ' Anwendung

  ' Cache-Strukturen für die Layer

#End Region

#Region "Allgemeine Eigenschaften"

#Region "MapView" '=============================================================================================================================

#End Region

#End Region

#Region "Allgemeine Funktionen"

#Region "MapView" '=============================================================================================================================

  ''' <summary>
  ''' Only queues one layer; its geometries are read later by Add_GeoPackage_Objects. Returns True
  ''' only when a layer was queued. Returns False on a missing file, an open failure, no layers,
  ''' nothing new left, no supported reference system, or when the user cancels or picks no layer.
  ''' Each exit disposes the opened package.
  ''' </summary>
  Public Function Add_GeoPackage(ByVal FileName As String) As Boolean
    ' Sorted and distinct, so the selection list is alphabetical and a trimmed name that appears
    ' twice is offered once.
    Dim Layers = New SortedSet(Of String)
    Dim GeoPackage As clsGeoPackage = Nothing
    Dim Layernamen As List(Of String)
    Dim EPSG As Integer
    Dim CoordSysteme As clsCoordinateSystems
    Dim AlreadyLoaded As Boolean = False

    ' Dateiname prüfen
    If Not File.Exists(FileName) Then Return False

    ' GeoPackage öffnen und alle Layer herausfinden
    Try
      GeoPackage = New clsGeoPackage(FileName)
      Layernamen = GeoPackage.GetFeatureSets
    Catch ex As Exception
      ' The constructor may be what threw, leaving GeoPackage as Nothing, hence the
      ' null-conditional call.
      GeoPackage?.Dispose()
      clsTaskDialog.ZeigeMeldung(Me,
                                 "Geo-Package nicht geöffnet",
                                 $"Das Geo-Package {Path.GetFileName(FileName)} kann nicht geöffnet werden.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      Return False
    End Try

    ' Wenn keine Layer dann Rückmeldung geben
    If Layernamen.Count = 0 Then
      GeoPackage.Dispose()
      GeoPackage = Nothing
      clsTaskDialog.ZeigeMeldung(Me,
                                 "Geo-Package ohne Layer",
                                 $"Das Geo-Package {Path.GetFileName(FileName)} enthält keine Layer.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      Return False
    End If

    ' Layer löschen, die bereits verwendet werden und danach prüfen, ob alle oder wie viele geladen sind
    For SerialNumber = Layernamen.Count - 1 To 0 Step -1
      ' This key must be built as in GeoPackage_Vormerken, trimmed with "|" between file and
      ' layer (keys compare without case), or layers already queued are not recognised.
      If _Layer_GeoPackages.ContainsKey($"{FileName.Trim.ToLower}|{Layernamen(SerialNumber).Trim.ToLower}") Then
        Layernamen.RemoveAt(SerialNumber)
      Else
        If DateiGeladen(FileName, Layernamen(SerialNumber)) Then
          Layernamen.RemoveAt(SerialNumber)
          AlreadyLoaded = True
        End If
      End If
    Next
    ' The message appears only if at least one layer was found on the map; if every remaining
    ' layer was just queued, the method returns False without any dialog.
    If Layernamen.Count = 0 Then
      GeoPackage.Dispose()
      GeoPackage = Nothing
      If AlreadyLoaded Then Meldung_BereitsAufKarte(FileName)
      Return False
    End If

    ' Koordinatensysteme der Layer bestimmen, die ein bekanntes KS haben
    CoordSysteme = New clsCoordinateSystems()
    ' A layer qualifies only with a non-zero EPSG code that clsCoordinateSystems recognises; every
    ' other layer is left out of the choice without a message.
    For Each Layer As String In Layernamen
      EPSG = GeoPackage.GetEPSG(Layer)
      If Not EPSG = 0 Then
        If CoordSysteme.IsKnownSystem(EPSG) Then
          Layers.Add(Layer.Trim)
        End If
      End If
    Next

    ' Einen gültigen Layer bestimmen, ...
    Select Case Layers.Count
      Case 0
        ' ... wenn kein Kandidat, dann Rückmeldung geben
        GeoPackage.Dispose()
        GeoPackage = Nothing
        clsTaskDialog.ZeigeMeldung(Me,
                                 "Kein unterstütztes Referenzsystem",
                                 $"Das Geo-Package {Path.GetFileName(FileName)} enthält keinen Layer mit einem unterstützten Referenzsystem.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
        Return False
      Case 1
        ' ... wenn nur ein Kandidat was zu tun ist, ...
        GeoPackage_Vormerken(FileName, Layers(0))
      Case Else
        ' ... sonst eine Auswahl anbieten und deren Reaktion umsetzen
        Dim FeatureSet As String
        ' With several candidates the user picks one from a combo box. The placeholder "-" is
        ' preselected, so confirming without choosing counts as no choice.
        Using Eingabe = New NORNERIO.Standard.Controls.DevEx.frmInput()
          With Eingabe
            .IsHeaderVisible = True
            .Text = "Geo-Package öffnen"
            .HeaderText = "Layer auswählen"
            .InputType = NORNERIO.Standard.Controls.DevEx.frmInput.eInputType.ComboBox
            .ClearItems()
          End With
          ' Alle möglichen Kandidaten auflisten
          Eingabe.AddItem("-", "- keine Auswahl -")
          For Each Layer As String In Layers
            Eingabe.AddItem(Layer.Trim, Layer.Trim)
          Next
          Eingabe.Value = "-"
          If Not Eingabe.ShowDialog(Me) = DialogResult.OK Then
            ' ... wenn gar nichts, ...
            GeoPackage.Dispose()
            Return False
          End If
          FeatureSet = Eingabe.Value
        End Using
        If FeatureSet = "-" Then
          ' ... wenn keine Kandidat wurde explizit gewählt, ...
          GeoPackage.Dispose()
          Return False
        Else
          ' ... wenn ein Kandidat ausgewählt wurde
          GeoPackage_Vormerken(FileName, FeatureSet)
        End If
    End Select

    ' Reached only after a layer was queued in Case 1 or Case Else.
    GeoPackage.Dispose()
    GeoPackage = Nothing
    Return True

  End Function

  ''' <summary>
  ''' Records one layer for loading together with its file key. A repeated call keeps the first
  ''' stored value but still calls Dateischluessel_Festlegen again. Example: "C:\Daten\Gebiet.gpkg"
  ''' and " Flüsse " give the key "C:\Daten\Gebiet.gpkg|flüsse" and the value "Gebiet.gpkg|Flüsse".
  ''' </summary>
  Private Sub GeoPackage_Vormerken(FileName As String, FeatureSet As String)
    ' The key keeps the path as chosen, to be opened by it, and the layer in lower case; keys
    ' compare without case. The stored value keeps the file name and layer in their original case.
    Dim Schluessel = $"{FileName.Trim()}|{FeatureSet.Trim().ToLower()}"
    If Not _Layer_GeoPackages.ContainsKey(Schluessel) Then
      _Layer_GeoPackages.Add(Schluessel, $"{Path.GetFileName(FileName.Trim())}|{FeatureSet.Trim()}")
    End If
    Dateischluessel_Festlegen(Schluessel, $"{Path.GetFileName(FileName.Trim())}|{FeatureSet.Trim()}")
  End Sub

  ''' <summary>
  ''' Checks one shape file and queues it. The file is opened here so that an empty file or a bad
  ''' reference system can be reported at once. The opened set is kept in the cache for
  ''' Add_Shape_Objects instead of being read twice. Returns False without a message when the file
  ''' is missing or already queued.
  ''' </summary>
  Public Function Add_ShapeFile(ByVal FileName As String) As Boolean

    Dim Bestand As Vektorsatz = Nothing
    Dim CoordSystem As clsCoordinateSystem
    Dim EPSG As Integer

    ' SHAPE-Datei öffnen
    If Not File.Exists(FileName) Then Return False
    If _Layer_Shape_Files.ContainsKey(FileName.Trim.ToLower) Then Return False
    If DateiGeladen(FileName, "") Then
      Meldung_BereitsAufKarte(FileName)
      Return False
    End If
    ' The previous cursor is restored in Finally, so an exception from OpenShapeFile still resets
    ' the cursor and still raises EndWait after StartWait.
    Dim _LastCursor = Cursor.Current
    Cursor.Current = Cursors.WaitCursor
    Try
      RaiseEvent StartWait("Lese " & Path.GetFileName(FileName) & "... Bitte warten...")
      Bestand = BaseClasses.clsFunctions.OpenShapeFile(FileName)
    Finally
      RaiseEvent EndWait()
      Cursor.Current = _LastCursor
    End Try
    ' A Nothing result is treated as an unreadable file. No exception from OpenShapeFile is caught
    ' here, so any such exception reaches the caller after the Finally.
    If Bestand Is Nothing Then
      clsTaskDialog.ZeigeMeldung(Me,
                                 "Shape-Datei nicht geöffnet",
                                 $"Die Shape-Datei {Path.GetFileName(FileName)} kann nicht geöffnet werden.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      Return False
    End If
    If Bestand.AnzahlZeilen = 0 Then
      clsTaskDialog.ZeigeMeldung(Me,
                                 "Shape-Datei ist leer",
                                 $"Die Shape-Datei {Path.GetFileName(FileName)} enthält keine Elemente.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      Bestand.Schliessen()
      Bestand.Dispose()
      Return False
    End If


    ' bekanntes Koordinatensystem
    CoordSystem = New clsCoordinateSystem
    ' An EPSG of 0 means the .prj beside the shape file is missing or could not be mapped; the
    ' file's existence decides which of the two messages is shown below.
    CoordSystem.FromESRIPRJFile(FileName)
    EPSG = CoordSystem.EPSG
    If EPSG = 0 Then
      Dim ReferenceSystemFile = Path.ChangeExtension(FileName, ".prj")
      Dim GesuchtesSystem As String
      If Not File.Exists(ReferenceSystemFile) Then
        GesuchtesSystem = $"Zu der angegebenen Shape-Datei fehlt die Datei *.prj mit dem Referenzsystem.{vbCrLf}" &
                            $"Ohne sie lässt sich nicht bestimmen, wo die Geometrien liegen."
      Else
        Dim SupportedSystems As New clsCoordinateSystems
        ' Used only to name the rejected system in the message; an empty name leaves that sentence
        ' out.
        Dim NameGesuchtesSystem = SupportedSystems.NameAusESRIString(File.ReadAllText(ReferenceSystemFile))
        GesuchtesSystem = $"Das in {Path.GetFileName(ReferenceSystemFile)} angegebene Referenzsystem wird nicht unterstützt.{vbCrLf}"
        If Not NameGesuchtesSystem = "" Then GesuchtesSystem &= $"{vbCrLf}Genannt wird: {NameGesuchtesSystem}{vbCrLf}"
        GesuchtesSystem &= $"{vbCrLf}Die Shape-Datei wird deshalb nicht geladen. Einzelheiten stehen im Fehlerprotokoll."

      End If
      clsTaskDialog.ZeigeMeldung(Me,
                                 "Referenzsystem fehlt oder nicht unterstützt",
                                 GesuchtesSystem,
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      Bestand.Schliessen()
      Bestand.Dispose()
      Return False
    End If

    'Datei(en) in Liste aufnehmen und als bekannt ausweisen
    _Layer_Shape_Files.Add(FileName.Trim, Path.GetFileName(FileName.Trim))
    Dateischluessel_Festlegen(FileName.Trim.ToLower, Path.GetFileName(FileName.Trim))
    Vorgelesen_Ablegen(FileName.Trim.ToLower, Bestand)
    ' From here the cache owns the set; clearing the local marks that this method must not close
    ' it.
    Bestand = Nothing

    'Erfolgsrückmeldung
    Return True

  End Function

  ''' <summary>
  ''' Replaces any cached set under the key, closing and disposing the old one first; passing
  ''' Nothing just removes the entry.
  ''' </summary>
  Private Sub Vorgelesen_Ablegen(Schluessel As String, Bestand As Vektorsatz)
    Vorgelesen_Verwerfen(Schluessel)
    If Bestand Is Nothing Then Exit Sub
    _Shape_Vorgelesen(Schluessel) = Bestand
  End Sub

  ''' <summary>
  ''' Hands the cached set to the caller and removes it from the cache, so the caller must now close
  ''' and dispose it; returns Nothing when nothing is cached.
  ''' </summary>
  Private Function Vorgelesen_Entnehmen(Schluessel As String) As Vektorsatz
    Dim Ergebnis As Vektorsatz = Nothing

    If Not _Shape_Vorgelesen.TryGetValue(Schluessel, Ergebnis) Then Return Nothing
    _Shape_Vorgelesen.Remove(Schluessel)
    Return Ergebnis
  End Function

  ''' <summary>
  ''' Removes and releases a cached set; does nothing when the key is absent.
  ''' </summary>
  Private Sub Vorgelesen_Verwerfen(Schluessel As String)
    Dim Beleg = Vorgelesen_Entnehmen(Schluessel)
    If Beleg Is Nothing Then Exit Sub
    Beleg.Schliessen()
    Beleg.Dispose()
  End Sub

  Private Sub Vorgelesen_Leeren()
    ' Iterates a copy of the keys, because each Vorgelesen_Verwerfen removes an entry, which would
    ' break enumeration of the live key collection.
    For Each Schluessel In New List(Of String)(_Shape_Vorgelesen.Keys)
      Vorgelesen_Verwerfen(Schluessel)
    Next
    _Shape_Vorgelesen.Clear()
  End Sub

#Region "Viewerdaten hinzufügen" '=============================================================================================================================

  ' Mehrere Orte

  Public Function Add_GeographicItems(ByVal IDs_GeographicItems As List(Of String)) As Boolean

    ' Each call gets a fresh lower-case GUID key, so repeated calls never merge into one layer.
    Dim LayerKey = Guid.NewGuid.ToString.ToLower
    Dim VorhandeneIDs As New HashSet(Of Integer)
    Dim NeueIDs As New List(Of Integer)

    ' Prüfen, ob Orter und wenn ja doppelte finden und herauslöschen
    For Each ID In IDs_GeographicItems
      If Not Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) Then Continue For
      ' Non-numeric entries are skipped above. HashSet.Add returns False for repeats, so the first
      ' occurrence keeps its position. Example: {"7","x","3","7"} gives [7, 3].
      If VorhandeneIDs.Add(CInt(ID)) Then
        NeueIDs.Add(CInt(ID))
      End If
    Next

    ' Nur wenn es Orte gibt, diese merken
    If NeueIDs.Count > 0 Then _Layer_ID_GeographicItem(LayerKey) = NeueIDs

    ' Returns True even when no valid ID was found and nothing was stored.
    Return True
  End Function
  ''' <summary>
  ''' Plots one coordinate as a point in each known reference system, reading the same pair of
  ''' numbers under every system. The default (0, 0) opens a dialog that asks for the coordinate
  ''' instead; cancelling that dialog ends the method before anything is changed.
  ''' </summary>
  Public Sub Add_PointForCoordSystems(Optional ByVal x As Double = 0, Optional ByVal y As Double = 0)

    ' Daten vorbereiten
    If (x = 0) AndAlso (y = 0) Then
      Using Eingabe = New DevEx.frmKoordinate()
        Eingabe.Application = _App
        If Not Eingabe.ShowDialog(Me) = DialogResult.OK Then Exit Sub
        x = Eingabe.X
        y = Eingabe.Y
      End Using
    End If

    ' alte Objekte löschen
    ClearOverlay("#CoordSystems#")

    ' Tabellenstruktur festlegen
    Dim Daten = New DataTable
    ' Each row built below serves as the Tag record of one point; its columns name the system and
    ' repeat the input coordinate.
    Daten.Columns.Add("Bezeichnung", Type.GetType("System.String"))
    Daten.Columns.Add("EPSG", Type.GetType("System.Int32"))
    Daten.Columns.Add("PROJ4", Type.GetType("System.String"))
    Daten.Columns.Add("X", Type.GetType("System.Double"))
    Daten.Columns.Add("Y", Type.GetType("System.Double"))

    ' Neue Objekte hinzufügen
    Dim CoordSystems = System.Enum.GetValues(GetType(clsCoordinateSystems.eKnownEPSGSystems))
    Dim CoordSys As clsCoordinateSystems.eKnownEPSGSystems
    Dim Datenzeile As DataRow
    For Each ID In CoordSystems
      CoordSys = CType(ID, clsCoordinateSystems.eKnownEPSGSystems)
      If CoordSys = 0 Then Continue For
      ' Systems for which IsMetrisch is False get a point only when x lies in -180..180 and y in
      ' -90..90; metric systems accept any value. Example: (500000, 5400000) yields points only
      ' for metric systems, while (8.5, 47.3) yields points for both kinds.
      If Not _App.NetObjects.CoordSystems.IsMetrisch(CoordSys) Then
        If x < -180 Then Continue For
        If x > 180 Then Continue For
        If y < -90 Then Continue For
        If y > 90 Then Continue For
      End If
      Datenzeile = Daten.NewRow
      Datenzeile("Bezeichnung") = _App.NetObjects.CoordSystems.GetName(CoordSys)
      Datenzeile("EPSG") = CInt(CoordSys)
      Datenzeile("PROJ4") = _App.NetObjects.CoordSystems.GetProj4String(CoordSys)
      Datenzeile("X") = x
      Datenzeile("Y") = y
      ' The same x and y are passed with each system's code, so each point is placed by reading
      ' the pair in that system.
      Add_Geometry("#CoordSystems#", _App.NetObjects.CreatePoint(x, y), CoordSys, Datenzeile, _App.NetObjects.CoordSystems.GetName(CoordSys))
    Next

    ' Darstellung festlegen
    MapViewer.Overlay("#CoordSystems#").Caption = $"Koordinate ({x}, {y})"
    ' Overlay-Eigenschaften festlegen
    MapViewer.Overlay("#CoordSystems#").IsHitTestEnabled = True
    MapViewer.Overlay("#CoordSystems#").Icon = eIcons16.ZielkarteGlobal
    MapViewer.Overlay("#CoordSystems#").IconSize = eFundpunkteSize.Size_10

    ' Karte aktualisieren
    RefreshMap(True, False, False)

  End Sub
  ''' <summary>
  ''' Records a set of place GUIDs under a new layer key for later display. The list in ListOfItems
  ''' is cleared before any check, so the items key is used up even when the method returns early.
  ''' Returns True in every case.
  ''' </summary>
  Public Function Add_Orte(ByVal ItemsKey As String,
                           ByVal LayerCaption As String,
                           Optional ByVal Farbe As Color? = Nothing,
                           Optional Symbol As eFundpunkte = eFundpunkte.C_Dark_Grey) As Boolean
    ' Prüfen ob Ortsschlüssel und Verzeichnis Orter
    Dim Ortsschlüssel As List(Of String) = _App.NetObjects.ListOfItems.ListItems(ItemsKey)
    _App.NetObjects.ListOfItems.ClearItems(ItemsKey)

    Dim LayerKey As String
    Dim currentKey As String
    Dim KorrekteGUID As List(Of String)
    Dim VorhandeneGUIDs As HashSet(Of String)

    ' Wenn keine Orte, dann Abbruch
    If Ortsschlüssel.Count = 0 Then Return True

    ' Neue Schlüssel-Zielort-Zuordnung schaffen
    LayerKey = Guid.NewGuid.ToString.ToLower
    ' GUIDs are compared without case after FormatGUID_Std normalises them, so the same GUID
    ' written in different case is kept once; strings that fail IsGUID are dropped.
    VorhandeneGUIDs = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    KorrekteGUID = New List(Of String)

    ' Prüfen, ob es Orte gibt, ermitteln der korrekten Orte und herauslöschen der korrekten, die doppelt vorkommen
    For Each Eintrag In Ortsschlüssel
      If Not Global.NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Eintrag) Then Continue For
      currentKey = Global.NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Eintrag)
      If VorhandeneGUIDs.Add(currentKey) Then
        KorrekteGUID.Add(currentKey)
      End If
    Next

    ' Wenn gar kein Ort, dann Abbruch 
    If KorrekteGUID.Count = 0 Then Return True

    ' Die korrekten Schlüssel sowie den Layernamen und die farbliche Darstellung abspeichern
    _Layer_GUID_Ort(LayerKey) = KorrekteGUID
    ' Layer-Caption merken
    _Layer_Caption(LayerKey) = LayerCaption.Trim
    ' Die Darstellungsart merken
    If Not Farbe Is Nothing Then
      ' Colour, symbol and a unique target layer key are stored only when a colour is given. A
      ' blank caption falls back to "Orte und Gebiete" as the basis for that key.
      _Layer_Farbe(LayerKey) = Tuple.Create(CType(Farbe, Color), Symbol)
      _Layer_Zielschluessel(LayerKey) = MapViewer.GetUniqueLayerKey(If(LayerCaption.Trim = "", "Orte und Gebiete", LayerCaption.Trim), False)
    End If

    ' Erfolgsrückmeldung
    Return True

  End Function

#End Region

#End Region

#End Region

#Region "Service-Funktionen"

#Region "MapView" '=============================================================================================================================

  ''' <summary>
  ''' Gives a freshly loaded overlay a random look and its caption. Returns silently for a blank
  ''' key, a missing overlay, or an overlay whose own LayerKey is blank. Point layers get a random
  ''' marker at size 16; every other geometry type gets a random line colour and Transparenz 75.
  ''' </summary>
  Private Sub Set_LayerDarstellung(LayerKey As String, Caption As String)

    If LayerKey.Trim = "" Then Exit Sub
    Dim oLayer = MapViewer.Overlay(LayerKey)
    If oLayer Is Nothing Then Exit Sub
    If oLayer.LayerKey.Trim = "" Then Exit Sub

    Select Case oLayer.FeatureType
      Case Geometrieart.Punkt, Geometrieart.MultiPunkt
        oLayer.IconFundpunkt = GetRandomIconColor()
        oLayer.IconSize = eFundpunkteSize.Size_16
      Case Else
        oLayer.LineColor = GetRandomLineColor()
        oLayer.Transparenz = 75
    End Select
    oLayer.Caption = Caption

  End Sub

  Public Sub Add_Geometry(ByVal LayerKey As String,
                    ByVal oGeom As NetTopologySuite.Geometries.Geometry,
                    ByVal EPSG As Integer,
                    Optional ByVal Tag As Object = Nothing,
                    Optional ByVal Name As String = "")
    ' A Nothing geometry is skipped instead of being passed to the map viewer.
    If oGeom Is Nothing Then Exit Sub
    MapViewer.AddGeometrie(LayerKey, oGeom, EPSG, Tag, Name)
  End Sub

  ''' <summary>
  ''' Drains the GeoPackage queue filled by GeoPackage_Vormerken, removing each valid entry from
  ''' _Layer_GeoPackages, reading it and adding it as one overlay. Returns False only when
  ''' CancelImport is already set on entry; after a cancel during loading it still returns True.
  ''' </summary>
  Private Function Add_GeoPackage_Objects(ByVal IsShowProgress As Boolean) As Boolean
    Dim GeoPackage As clsGeoPackage
    Dim data As Vektorsatz
    Dim Layers As New Dictionary(Of String, String)
    Dim intEPSG As Integer
    Dim FileName As String, FeatureSet As String
    Dim GeoPackageFeatureSetName As String, Schluessel As String, SchluesselAlt As String
    Dim Felder As String()

    ' Ist man bereits beim Abbrechen? JA → Abbruch
    If CancelImport Then Return False

    'Sicherstellen, dass nur gültige Geo-Packages behandelt werden 
    For Each strDatei In _Layer_GeoPackages.Keys
      ' Only keys of the form path|layer whose file still exists are taken, so a layer name
      ' containing "|" fails the two-field test; all other entries stay in _Layer_GeoPackages
      ' untouched. The snapshot lets the loop below remove entries from the live dictionary.
      Felder = strDatei.Split("|"c)
      If Not Felder.Length = 2 Then Continue For
      If Not File.Exists(Felder(0)) Then Continue For
      Layers.Add(strDatei, _Layer_GeoPackages(strDatei))
    Next
    If Layers.Count = 0 Then Return True

    ' Paired with EndUpdate in the Finally below, so an exception while reading still ends the
    ' update.
    MapViewer.BeginUpdate()

    ' Alle Layer der Geo-Packages heraus aufzählen
    GeoPackage = New clsGeoPackage
    Try
      For Each strDatei In Layers.Keys
        Felder = strDatei.Split("|"c)
        If Not Felder.Length = 2 Then Continue For
        ' The entry leaves the queue before it is read, so an entry skipped below for EPSG 0 or
        ' missing data is dropped rather than tried again.
        _Layer_GeoPackages.Remove(strDatei)
        FileName = Felder(0).Trim
        FeatureSet = Felder(1).Trim
        ' Example: the key "C:\Daten\Gebiet.gpkg|flüsse" gives FileName "C:\Daten\Gebiet.gpkg",
        ' FeatureSet "flüsse" and SchluesselAlt "Gebiet.gpkg|flüsse". SchluesselAlt is then passed
        ' to Dateischluessel_Entnehmen together with the queue key.
        SchluesselAlt = $"{Path.GetFileName(FileName)}|{FeatureSet}"
        Schluessel = Dateischluessel_Entnehmen(strDatei, SchluesselAlt)
        GeoPackage.FileName = FileName
        intEPSG = GeoPackage.GetEPSG(FeatureSet)
        If intEPSG = 0 Then Continue For
        GeoPackageFeatureSetName = GeoPackage.GetFeatureSetName(FeatureSet)

        Try
          ' Vektorsatz einlesen
          If IsShowProgress Then RaiseEvent StartWait("Lese " & FeatureSet & "... Bitte warten...")
          data = GeoPackage.GetFeatureSet(FeatureSet, True, "")
        Finally
          If IsShowProgress Then RaiseEvent EndWait()
        End Try
        If data Is Nothing Then Continue For

        Try
          ' Vektorsatz in die Liste übertragen
          If IsShowProgress AndAlso data.Objekte.Count > 0 Then _
            RaiseEvent StartProgress(0, data.Objekte.Count, "Übertrage " & FeatureSet & "... Bitte warten...", True)
          ' Progress events and the cancel check run only when IsShowProgress is set; without it
          ' the whole set is added and a cancel is noticed only after the loop.
          For Counter As Integer = 0 To data.Objekte.Count - 1
            If IsShowProgress Then
              RaiseEvent ProgressStep()
              If CancelImport Then Exit For
            End If
            Dim oObject = data.Objekte(Counter)
            If oObject Is Nothing Then Continue For
            ' Each feature keeps its attribute row as Tag and gets a 1-based name, so index 0
            ' becomes "Objekt 1".
            Add_Geometry(Schluessel, oObject.Geometry, intEPSG, oObject.DataRow, $"Objekt {Counter + 1}")
          Next
        Finally
          ' Runs even if adding geometries throws, so the set is always closed and disposed.
          data.Schliessen()
          data.Dispose()
        End Try

        ' Bei Abbrechen einen halbfertigen Layer wieder löschen.
        If CancelImport Then
          ' A cancel removes only the overlay currently being filled; overlays completed earlier
          ' in this run stay.
          MapViewer.RemoveOverlay(Schluessel)
          Exit For
        End If

        ' Farbliche Darstellung festlegen
        Set_LayerDarstellung(Schluessel, Dateibeschriftung(GeoPackageFeatureSetName, Schluessel, SchluesselAlt, FileName))

        ' Quelle als bekannt eintragen
        Quelle_Merken(Schluessel, eKartenQuelle.GeoPackage, FileName, FeatureSet, Nothing)

      Next
    Finally
      GeoPackage.Dispose()
      GeoPackage = Nothing
      MapViewer.EndUpdate(False)
    End Try

    ' Alle gelesenen Layer löschen, die abgebrochen sind
    If CancelImport Then
      ' Removes every snapshot key from the queue, including entries not yet reached, so a cancel
      ' drops the whole pending batch.
      For Each Schluessel In Layers.Keys
        _Layer_GeoPackages.Remove(Schluessel)
      Next
    End If

    ' Erledigt. Erfolgsmeldung
    Return True

  End Function

  ''' <summary>
  ''' Picks one of 13 entries. A_Dark_Blue, F_Dark_Orange and B_Light_Blue are listed twice, so each
  ''' has a 2-in-13 chance against 1-in-13 for the others. Next(0, Count) excludes the upper bound,
  ''' giving indices 0 to 12.
  ''' </summary>
  Private Function GetRandomIconColor() As eFundpunkte
    ' Farben
    Dim Farben As New List(Of eFundpunkte)
    Dim zufall = _Zufall
    Farben.Add(cMenu_Show_Beobachtung)
    Farben.Add(eFundpunkte.J_Black)
    Farben.Add(eFundpunkte.C_Dark_Grey)
    Farben.Add(eFundpunkte.D_Light_Grey)
    Farben.Add(eFundpunkte.E_Dark_Green)
    Farben.Add(eFundpunkte.A_Dark_Blue)
    Farben.Add(eFundpunkte.F_Dark_Orange)
    Farben.Add(eFundpunkte.B_Light_Blue)
    Farben.Add(eFundpunkte.K_Dark_Violett)
    Farben.Add(eFundpunkte.G_Dark_Red)
    Farben.Add(eFundpunkte.A_Dark_Blue)
    Farben.Add(eFundpunkte.F_Dark_Orange)
    Farben.Add(eFundpunkte.B_Light_Blue)
    ' Randomisierte Farben zurückgeben
    Return Farben.Item(zufall.Next(0, Farben.Count))

  End Function

  ''' <summary>
  ''' Picks one of 12 fully opaque colours with equal chance; Next(0, 12) yields indices 0 to 11.
  ''' </summary>
  Private Function GetRandomLineColor() As Color
    ' Farben
    Dim Farben As New List(Of Color)
    Dim zufall = _Zufall
    Farben.Add(Color.FromArgb(255, 102, 102))
    Farben.Add(Color.FromArgb(255, 187, 51))
    Farben.Add(Color.FromArgb(255, 153, 221))
    Farben.Add(Color.FromArgb(255, 173, 51))
    Farben.Add(Color.FromArgb(204, 204, 0))
    Farben.Add(Color.FromArgb(102, 153, 0))
    Farben.Add(Color.FromArgb(153, 153, 255))
    Farben.Add(Color.FromArgb(51, 153, 255))
    Farben.Add(Color.FromArgb(0, 204, 153))
    Farben.Add(Color.FromArgb(77, 77, 255))
    Farben.Add(Color.FromArgb(255, 51, 0))
    Farben.Add(Color.FromArgb(153, 0, 255))
    ' Randomisierte Farben zurückgeben
    Return Farben.Item(zufall.Next(0, Farben.Count))

  End Function

  ''' <summary>
  ''' Drains the shape file queue in the same way as Add_GeoPackage_Objects. It prefers the vector
  ''' set cached by Add_ShapeFile and reopens the file only when none is cached. Empty files and
  ''' files without a usable EPSG are dequeued and skipped without a message. Returns False only
  ''' when CancelImport is set on entry.
  ''' </summary>
  Private Function Add_Shape_Objects(ByVal IsShowProgress As Boolean) As Boolean

    Dim Bestand As Vektorsatz = Nothing
    Dim CoordSystem As clsCoordinateSystem
    Dim EPSG As Integer
    Dim Layers As New Dictionary(Of String, String)

    ' Sicherstellen, dass nur vorhandene Shape-Dateien behandelt werden
    If CancelImport Then Return False
    ' Snapshot of the files that still exist; missing files stay queued. Iterating the snapshot
    ' lets the loop remove entries from _Layer_Shape_Files.
    For Each strDatei In _Layer_Shape_Files.Keys
      If Not File.Exists(strDatei) Then Continue For
      Layers.Add(strDatei, _Layer_Shape_Files(strDatei))
    Next
    If Layers.Count = 0 Then Return True

    MapViewer.BeginUpdate()

    ' Alle Shapedateien heraus aufzählen
    For Each strDatei In Layers.Keys
      ' Dequeued before reading, so a file skipped below is not tried again on a later call.
      _Layer_Shape_Files.Remove(strDatei)
      Dim strDateiAlt = Path.GetFileName(strDatei)
      Dim Schluessel = Dateischluessel_Entnehmen(strDatei, strDateiAlt)

      ' Shape-Datei öffnen und auslesen
      Try
        ' Zwischengespeicherte Vektordaten übernehmen (wurden beim Hinzufügen der Datei eingelesen)
        Bestand = Vorgelesen_Entnehmen(strDatei)
        If Bestand Is Nothing Then
          Try
            If IsShowProgress Then RaiseEvent StartWait("Lese " & Path.GetFileName(strDatei) & "... Bitte warten...")
            Bestand = BaseClasses.clsFunctions.OpenShapeFile(strDatei)
          Finally
            If IsShowProgress Then RaiseEvent EndWait()
          End Try
        End If
        If Bestand Is Nothing Then Continue For
        If Bestand.AnzahlZeilen = 0 Then
          Bestand.Schliessen()
          Bestand.Dispose()
          Continue For
        End If


        ' bekanntes Koordinatensystem
        CoordSystem = New clsCoordinateSystem
        ' Repeats the reference system check made in Add_ShapeFile; here an EPSG of 0 skips the
        ' file without a message.
        CoordSystem.FromESRIPRJFile(strDatei)
        EPSG = CoordSystem.EPSG
        If EPSG = 0 Then
          Bestand.Schliessen()
          Bestand.Dispose()
          Continue For
        End If
        ' Vektorfeatures in die Liste übertragen
        If IsShowProgress AndAlso Bestand.Objekte.Count > 0 Then
          RaiseEvent StartProgress(0, Bestand.Objekte.Count, "Übertrage " & Path.GetFileName(strDatei) & "... Bitte warten...", True)
        End If
        ' As in the GeoPackage loader, a cancel is noticed inside this loop only when
        ' IsShowProgress is set.
        For Counter As Integer = 0 To Bestand.Objekte.Count - 1
          If IsShowProgress Then
            RaiseEvent ProgressStep()
            If CancelImport Then Exit For
          End If
          Dim oObject = Bestand.Objekte(Counter)
          If oObject Is Nothing Then Continue For
          Add_Geometry(Schluessel, oObject.Geometry, EPSG, oObject.DataRow, $"Objekt {Counter + 1}")
        Next
        Bestand.Schliessen()
        Bestand.Dispose()
        Bestand = Nothing

        ' Bei Abbrechen eine halbfertige Shape-Datei wieder löschen.
        If CancelImport Then
          MapViewer.RemoveOverlay(Schluessel)
          Exit For
        End If

        ' Farbliche Darstellung festlegen
        Set_LayerDarstellung(Schluessel, Dateibeschriftung(Layers(strDatei), Schluessel, strDateiAlt, strDatei))

        ' Quelle als bekannt eintragen
        Quelle_Merken(Schluessel, eKartenQuelle.Shape, strDatei, "", Nothing)

      Catch ex As Exception
        ' Fehler abarbeiten
        Bestand?.Schliessen()
        ' Bestand is Nothing if the failure came before a set was obtained, or after the set was
        ' released and the local reset.
        If Bestand Is Nothing Then
        Else
          Bestand.Dispose()
        End If
        Bestand = Nothing
        ' The failing file's partial overlay is removed, and EndUpdate balances BeginUpdate before
        ' the exception is rethrown. The failing file is already dequeued, while files later in
        ' the snapshot stay queued.
        MapViewer.RemoveOverlay(Schluessel)
        MapViewer.EndUpdate(False)
        Throw
      End Try
    Next

    ' Alle gelesenen Shape-Dateien, die abgebrochen werden, aus Dateiliste Shape entfernen
    If CancelImport Then
      ' Drops the whole snapshot from the queue and releases any cached sets for files not yet
      ' reached.
      For Each strDatei In Layers.Keys
        _Layer_Shape_Files.Remove(strDatei)
        Vorgelesen_Verwerfen(strDatei)
      Next
    End If
    ' Reached only without an exception; the Catch path ends the update itself.
    MapViewer.EndUpdate(False)

    ' Erledigt. Erfolgsmeldung
    Return True

  End Function

#End Region

#End Region

End Class
