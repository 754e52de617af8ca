' Applies stored style settings to map overlays, names the layers of a saved map project, and
' keeps a case-insensitive set of favourite data layer keys. That set lives in the registry as
' tab-separated text. The Datenlayerliste property loads the set lazily on first access. When
' nothing is stored, it seeds the set from the overlays that are currently visible.
' Datenlayerliste_Setzen, Datenlayer_Entfernen and SelectOverlayLayers change the set and write it
' back through Datenlayerliste_Speichern. DatenlayerInListe keeps only keys the viewer really has
' as overlays, and it feeds both the layer list and the count.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports System.Drawing.Drawing2D

Partial Public Class MapView
    Inherits XtraUserControl

#Region " Datenlayer "

    ''' <summary>
    ''' Does nothing if either argument is Nothing. Colors are built from stored ARGB integers.
    ''' Enum-based settings are parsed from their stored names and assigned only when parsing
    ''' succeeds, so an unknown name leaves the overlay's current value in place.
    ''' </summary>
    Private Sub Stil_Anwenden(oOverlay As clsMapOverlay, oStil As clsKartenprojektStil)
        If oOverlay Is Nothing OrElse oStil Is Nothing Then Exit Sub
        With oOverlay
            .Caption = oStil.Bezeichnung
            .IsVisible = oStil.Sichtbar
            .IsHitTestEnabled = oStil.Treffer
            .IsShowCenterPoints = oStil.Zentrumspunkte
            .IsLabelFeatures = oStil.Beschriftung
            .LabelField = If(oStil.Beschriftungsfeld, "")
            .LabelColor = Color.FromArgb(oStil.Schriftfarbe)
            .LineColor = Color.FromArgb(oStil.Linienfarbe)
            .LineWidth = oStil.Linienstaerke
            .FillColor = Color.FromArgb(oStil.Fuellfarbe)
            .DrawPolygonFill = oStil.Flaechenfuellung
            .Transparenz = oStil.Transparenz
            .IconVerlauf = oStil.Verlauf
            .IconFile = If(oStil.Symboldatei, "")

            ' A label font is built only when a family name and a positive size exist. If the
            ' style name does not parse, TryParse leaves the style at 0, which is Regular.
            If If(oStil.Schriftart, "").Trim <> "" AndAlso oStil.Schriftgroesse > 0 Then
                Dim oFontStyle As FontStyle = CType(0, FontStyle)
                [Enum].TryParse(oStil.Schriftstil, oFontStyle)
                Using oFont As New Font(oStil.Schriftart, oStil.Schriftgroesse, oFontStyle, GraphicsUnit.Point)
                    .LabelFont = oFont
                End Using
            End If

            Dim oLineDashStyle As DashStyle
            If [Enum].TryParse(oStil.Linienart, oLineDashStyle) Then
                .LineDashStyle = oLineDashStyle
            End If

            Dim oMarker As Nadelart
            If [Enum].TryParse(oStil.Nadel, oMarker) Then
                .Marker = oMarker
            End If

            Dim oIcon16 As eIcons16
            If [Enum].TryParse(oStil.Symbol, oIcon16) Then
                .Icon = oIcon16
            End If

            Dim oMarkerFundpunkt As eFundpunkte
            If [Enum].TryParse(oStil.Fundpunkt, oMarkerFundpunkt) Then
                .IconFundpunkt = oMarkerFundpunkt
            End If

            Dim oFundpunktSize As eFundpunkteSize
            If [Enum].TryParse(oStil.Symbolgroesse, oFundpunktSize) Then
                .IconSize = oFundpunktSize
            End If

        End With
    End Sub

    ''' <summary>
    ''' Example: a style caption of "  Wege " gives "Wege". A blank caption with the key "K1" gives
    ''' "K1". A Nothing key gives "".
    ''' </summary>
    Private Shared Function Projekt_Bezeichnung(oEbene As clsKartenprojektEbene) As String
        ' Legt die Bezeichnung der Ebene fest, die im gespeicherten Kartenprojekt verwendet wird
        If oEbene.Stil IsNot Nothing AndAlso If(oEbene.Stil.Bezeichnung, "").Trim <> "" Then
            Return oEbene.Stil.Bezeichnung.Trim
        Else
            Return If(oEbene.Schluessel, "")
        End If
    End Function

    Private Shared Function Projekt_Zitat(oEbene As clsKartenprojektEbene) As String
        ' Wraps the project name in German low/high quotation marks, for example „Wege“.
        Return "„" & Projekt_Bezeichnung(oEbene) & ChrW(&H201C)
    End Function

#Region " Liste der Datenlayer "

    ''' <summary>
    ''' Builds the set only once and then returns the cached instance. Later registry changes made
    ''' elsewhere are therefore not picked up.
    ''' </summary>
    Private ReadOnly Property Datenlayerliste As HashSet(Of String)
        Get
            If _Datenlayerliste IsNot Nothing Then Return _Datenlayerliste 'Rückkehr zum berechneten Wert, falls schon einmal geprüft wurde

            _Datenlayerliste = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            If _App Is Nothing Then Return _Datenlayerliste
            Dim sListe As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, cRegistryDatenlayerliste, "#")
            ' The "#" default tells "nothing stored" apart from a stored empty list. A stored
            ' empty string goes through the Else branch and yields an empty set.
            If sListe = "#" Then
                'Keine Liste gespeichert!
                'Derzeit genutzte Karte anzeigen …
                For Each sLayer In MapViewer.OverlayMapKeys
                    If MapViewer.IsOverlayVisible(sLayer) Then _Datenlayerliste.Add(sLayer.Trim)
                Next
                'Und {leere} Liste sichern!
                Datenlayerliste_Speichern()
            Else
                'Eingespeicherte 'Favoriten' in die Liste einfügen …
                For Each Key As String In sListe.Split(New Char() {ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    If Key.Trim <> "" Then _Datenlayerliste.Add(Key.Trim)
                Next
            End If
            Return _Datenlayerliste
        End Get
    End Property
    ''' <summary>
    ''' Exits without writing if the set was never built, so an unloaded list cannot overwrite the
    ''' stored value.
    ''' </summary>
    Private Sub Datenlayerliste_Speichern()

        If _App Is Nothing Then Exit Sub
        If _Datenlayerliste Is Nothing Then Exit Sub
        'Kartenliste sichern
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, cRegistryDatenlayerliste, String.Join(ControlChars.Tab, _Datenlayerliste))

    End Sub
    ''' <summary>
    ''' Reading the property first forces the lazy load, including the initial save when nothing is
    ''' stored, before the set is cleared. Keys = Nothing leaves an empty set. The result is always
    ''' saved.
    ''' </summary>
    Private Sub Datenlayerliste_Setzen(Keys As IEnumerable(Of String))
        Datenlayerliste.Clear()
        If Keys IsNot Nothing Then
            For Each Key As String In Keys
                If String.IsNullOrWhiteSpace(Key) Then Continue For
                Datenlayerliste.Add(Key.Trim())
            Next
        End If
        Datenlayerliste_Speichern()
    End Sub

    ''' <summary>
    ''' A key counts as a data layer only when the viewer holds an overlay for it. Blank keys give
    ''' False.
    ''' </summary>
    Public Function IstDatenlayer(LayerKey As String) As Boolean
        If String.IsNullOrWhiteSpace(LayerKey) Then Return False
        Return MapViewer.OverlayMap(LayerKey) IsNot Nothing
    End Function

    ''' <summary>
    ''' Order follows OverlayMapKeysZeichenfolge, not the stored set. Stored keys with no overlay
    ''' are dropped here, so stale registry entries never appear. The lookup uses the trimmed key,
    ''' but the untrimmed key is returned.
    ''' </summary>
    Private Function DatenlayerInListe() As List(Of String)
        Dim lstElemente As New List(Of String)
        'Wandert durch alle hinzugefügten Layer und prüft, ob sie in der Datenlayerliste existieren
        For Each Key As String In MapViewer.OverlayMapKeysZeichenfolge
            If Not Datenlayerliste.Contains(Key.Trim) Then Continue For
            If MapViewer.OverlayMap(Key) Is Nothing Then Continue For
            lstElemente.Add(Key)
        Next
        Return lstElemente
    End Function

    ''' <summary>
    ''' Every row shares one redo icon. Visibility and the WMS flag are set only for rows that
    ''' AddLayer reports as added.
    ''' </summary>
    Private Sub Datenlayer_AnListeHaengen(oMapLayers As clsMapLayers)
        Dim oImage As Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ileiste_redo)

        For Each Key As String In DatenlayerInListe()
            Dim oWMS As clsWMSService = MapViewer.OverlayMap(Key)
            If oMapLayers.AddLayer(Key, DatenlayerBezeichnung(oWMS)) Then
                With oMapLayers.Layer(Key)
                    .Image = oImage
                    .IsVisible = MapViewer.IsOverlayVisible(Key)
                    .IsWMS = True
                End With
            End If
        Next


    End Sub

    ''' <summary>
    ''' Uses the title, or the layer name if the title is blank. For any state other than
    ''' Deutschland, Other_Region and AWZone, the state name is appended in parentheses, for example
    ''' "Wege (&lt;name from GetBundeslandName&gt;)".
    ''' </summary>
    Private Shared Function DatenlayerBezeichnung(oDienst As clsWMSService) As String
        Dim sRück As String = oDienst.Titel.Trim
        If sRück = "" Then sRück = oDienst.Layer.Trim
        Select Case oDienst.Bundesland
            Case eBundeslaender.Deutschland, eBundeslaender.Other_Region, eBundeslaender.AWZone
                Return sRück
            Case Else
                Return sRück & " (" & BaseClasses.clsGlobalFunctions.GetBundeslandName(oDienst.Bundesland) & ")"
        End Select
    End Function

    ''' <summary>
    ''' Recomputes the filtered list on every read rather than caching a count.
    ''' </summary>
    Private ReadOnly Property DatenlayerAnzahl As Integer
        Get
            Return DatenlayerInListe.Count
        End Get
    End Property

    ''' <summary>
    ''' Nimmt das Element als Datenlayer aus der Kartenanzeige
    ''' </summary>
    Private Sub Datenlayer_Entfernen(LayerKey As String)
        ' Hides the overlay first. The save happens only if the key was actually in the set.
        MapViewer.IsOverlayVisible(LayerKey) = False
        'Als "nicht-vorhanden" in der Layerliste markieren!
        If Datenlayerliste.Remove(LayerKey.Trim) Then Datenlayerliste_Speichern()
    End Sub

    ''' <summary>
    ''' Proceeds only when the viewer's selection returns True. Newly visible overlays are added to
    ''' the set, but hidden ones are not removed. The set is saved only if something was added,
    ''' while MapRefreshed is raised after every accepted selection.
    ''' </summary>
    Public Sub SelectOverlayLayers()
        If Not MapViewer.SelectOverlayLayers() Then Exit Sub
        Dim bChanged As Boolean = False
        For Each Key As String In MapViewer.OverlayMapKeys
            If Not MapViewer.IsOverlayVisible(Key) Then Continue For
            'Liste aktualisieren
            If Datenlayerliste.Add(Key.Trim) Then bChanged = True
        Next
        If bChanged Then Datenlayerliste_Speichern()
        'Nach Anpassungen durch die Nutzer:innen: Layer neu zeichnen
        RaiseEvent MapRefreshed()
    End Sub

#End Region

#End Region

#Region " Klasse für Kartenquellen "

    Private Enum eKartenQuelle
        Geometrien
        Beobachtungen
        Orte
        GeographischeElemente
        Shape
        GeoPackage
        GPX
        KML
    End Enum
    Private Enum eXMLSpaltentyp
        Ganzzahl
        Zahl
        Text
    End Enum

    Private NotInheritable Class clsXMLTeil
        Public Bezeichnung As String = ""
        Public Objekte As New List(Of clsXMLGeometryItem)
    End Class

    ''' <summary>
    ''' Describes the source of a layer's objects: the source kind, a file, a feature set and a list
    ''' of IDs.
    ''' </summary>
    Private NotInheritable Class clsKartenQuelle
        Public Art As eKartenQuelle
        Public Datei As String = ""
        Public FeatureSet As String = ""
        Public IDs As New List(Of String)
    End Class

#End Region

#Region " Event defs "

    ''' <summary>
    ''' Signatures of the control's events. MapRefreshed is raised by SelectOverlayLayers after a
    ''' layer selection.
    ''' </summary>
    Public Delegate Sub CloseProgressEventHandler()
    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)
    Public Delegate Sub EndWaitEventHandler()
    Public Delegate Sub MapRefreshedEventHandler()
    Public Delegate Sub ProgressStepEventHandler()
    Public Delegate Sub RefreshButtonsEventHandler()
    Public Delegate Sub ShowBeobachtungEventHandler(GUID_Daten As String)
    Public Delegate Sub ShowFFHDataEventHandler(ID_Art As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)
    Public Delegate Sub ShowInMapEventHandler(GUID_Daten As String)
    Public Delegate Sub StartProgressEventHandler(nMin As Single, nMax As Single, sArbeitsgang As String, IsCancelEnabled As Boolean)
    Public Delegate Sub StartWaitEventHandler(sArbeitsgang As String)

#End Region

End Class
