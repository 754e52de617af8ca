' Collects web map providers from several sources into one registry keyed by normalized provider
' GUID, and answers lookups, group lists, sorted display lists, EPSG codes and status texts for
' them. The constructor registers the built-in maps. AddWMTSProvider, AddWMSProvider,
' AddWMSGruppen and LadeAusDatenbank then add tile services from the database table, from service
' files, from local map-tile stores, and from WMS definitions and groups. Every loader funnels
' into the private Nimm, which writes _Dienste and _Daten under the same key. Each loader skips
' GUIDs already present, so a source read earlier wins over a later one. A candidate rejected with
' a reason is recorded in _Uebergangen, and Uebergangen hands that list out for display.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Projektion
Imports NORNERIO.Standard.WebTile.Provider

Public Class clsWebTileDienste

    ''' <summary>
    ''' Group name under which AddWMSGruppen files every WMS group service. IstWmsGruppe compares
    ''' against it ignoring case and surrounding blanks, and GruppenInAnzeigeReihenfolge uses that
    ''' test to move this group to the end.
    ''' </summary>
    Public Const GruppeWms As String = "WMS"

    ''' <summary>
    ''' Per-provider metadata kept in _Daten beside the provider itself: the display group, the
    ''' caption used for sorting, and an EPSG code. An Epsg of 0 or less means the code is worked
    ''' out from the provider's projection instead.
    ''' </summary>
    Public Structure udtDienstDaten
        Public Gruppe As String
        Public Bezeichnung As String
        Public Epsg As Integer
    End Structure

    ''' <summary>
    ''' Providers keyed by the FormatGUID_Std form of their Kennung. Nimm writes the same key into
    ''' _Daten, and EntferneGeladene removes from both, so the two dictionaries always hold the same
    ''' key set.
    ''' </summary>
    Private ReadOnly _Dienste As New Dictionary(Of String, WebTileProvider)
    ''' <summary>
    ''' Metadata for each key in _Dienste. Gruppe, Bezeichnung and Epsg read from here and return ""
    ''' or a fallback when the key is missing.
    ''' </summary>
    Private ReadOnly _Daten As New Dictionary(Of String, udtDienstDaten)
    ''' <summary>
    ''' Human-readable lines of the form "name: reason" for candidates a loader rejected. The list
    ''' only grows and never holds the same line twice.
    ''' </summary>
    Private ReadOnly _Uebergangen As New List(Of String)

    ''' <summary>
    ''' Default raster edge that RasterFuerEpsg assigns before its Select Case. Only the EPSG cases
    ''' that set their own Kante replace it.
    ''' </summary>
    Private Const RasterKante As Double = 1252344.0

    ''' <summary>
    ''' Registers the four built-in maps through Nimm(enum), each with EPSG 3857. Later loaders skip
    ''' their GUIDs because Vorhanden already finds them.
    ''' </summary>
    Public Sub New()
        Nimm(clsMapFunctions.eStandardWebTileMaps.OpenStreetMapProvider_DE)
        Nimm(clsMapFunctions.eStandardWebTileMaps.OpenTopoMap)
        Nimm(clsMapFunctions.eStandardWebTileMaps.Maps34u_DTK)
        Nimm(clsMapFunctions.eStandardWebTileMaps.Maps34u_OSM)
    End Sub


    ''' <summary>
    ''' Resolves the provider, group and caption for a built-in map from clsMapFunctions and stores
    ''' them with a fixed EPSG of 3857. If GetMapProvider yields Nothing, the inner Nimm stores
    ''' nothing.
    ''' </summary>
    Private Sub Nimm(nWert As clsMapFunctions.eStandardWebTileMaps)
        Nimm(clsMapFunctions.GetMapProvider(nWert), clsMapFunctions.GetGroupNameFromEnum(nWert), clsMapFunctions.GetCaptionFromEnum(nWert), 3857)
    End Sub

    ''' <summary>
    ''' Returns a new list built from the dictionary values, so callers may change it without
    ''' touching the registry. Its order is the dictionary's enumeration order, not a sorted one.
    ''' </summary>
    Public ReadOnly Property Alle As List(Of WebTileProvider)
        Get
            Return New List(Of WebTileProvider)(_Dienste.Values)
        End Get
    End Property


    ''' <summary>
    ''' Returns a copy, so a caller that clears or edits the result does not lose the recorded
    ''' entries.
    ''' </summary>
    Public ReadOnly Property Uebergangen As List(Of String)
        Get
            Return New List(Of String)(_Uebergangen)
        End Get
    End Property


    ''' <summary>
    ''' Records why a candidate was skipped. A blank or Nothing reason records nothing, so loader
    ''' paths that reject without setting Grund (for example an invalid GUID) leave no trace. A
    ''' blank name becomes "(ohne Namen)". Example: Bezeichnung " Karte A " with Grund "kein EPSG"
    ''' gives "Karte A: kein EPSG".
    ''' </summary>
    Private Sub MerkeUebergangen(Bezeichnung As String, Grund As String)
        If Grund Is Nothing OrElse Grund.Trim() = "" Then Return
        Dim nBez As String = If(Bezeichnung IsNot Nothing AndAlso Bezeichnung.Trim() <> "", Bezeichnung.Trim(), "(ohne Namen)")
        Dim nZeile As String = nBez & ": " & Grund.Trim()
        ' Exact string match, so the same file reported again on a second load call does not add a
        ' duplicate line.
        If Not _Uebergangen.Contains(nZeile) Then _Uebergangen.Add(nZeile)
    End Sub

    ''' <summary>
    ''' Normalizes the given GUID with FormatGUID_Std before the lookup, so the caller's spelling of
    ''' the GUID only matters as far as that function normalizes it. Returns Nothing for an unknown
    ''' key.
    ''' </summary>
    Public Function Finde(GUID_Provider As String) As WebTileProvider
        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(GUID_Provider)
        If Not _Dienste.ContainsKey(nGUID) Then Return Nothing
        Return _Dienste.Item(nGUID)
    End Function

    ''' <summary>
    ''' Every loader calls this with the new provider's Kennung before Nimm, which keeps the first
    ''' registration of a GUID.
    ''' </summary>
    Public Function Vorhanden(GUID_Provider As String) As Boolean
        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(GUID_Provider)
        Return _Dienste.ContainsKey(nGUID)
    End Function


    ''' <summary>
    ''' Builds a diagnostic text from the last request URL, the service's error text and, for WMS
    ''' groups, the report on how the active service was chosen. Kachelanschrift is only used where
    ''' the provider itself keeps no last address: plain tile providers, and groups that are working
    ''' through their fallback service.
    ''' </summary>
    Public Shared Function Anfrageauskunft(Dienst As WebTileProvider, Optional Kachelanschrift As String = "") As String
        Dim Anschrift As String = ""
        Dim Meldung As String = ""
        Dim Wahlbericht As String = ""

        Dim oGruppe As clsWMSGruppenDienst = TryCast(Dienst, clsWMSGruppenDienst)
        If oGruppe IsNot Nothing Then
            Wahlbericht = oGruppe.Wahlbericht
            ' A group that delivers whole images and has a chosen service reports that service's
            ' last URL and image error. A group with a fallback service reports the caller's tile
            ' address. Any other group reports its own last address and message.
            If oGruppe.LiefertVollbild AndAlso oGruppe.Gewaehlt IsNot Nothing Then
                Anschrift = oGruppe.Gewaehlt.LastURL
                Meldung = oGruppe.Gewaehlt.ImageErrorText
            ElseIf oGruppe.Rueckfalldienst IsNot Nothing Then
                Anschrift = Kachelanschrift
            Else
                Anschrift = oGruppe.LetzteAnschrift
                Meldung = oGruppe.LetzteMeldung
            End If
        Else
            ' A WmsKachelProvider remembers its own last request. Every other provider type relies
            ' on the address passed in, and gets no service message.
            Dim oWMTS As WmsKachelProvider = TryCast(Dienst, WmsKachelProvider)
            If oWMTS IsNot Nothing Then
                Anschrift = oWMTS.LetzteAnschrift
                Meldung = oWMTS.LetzteMeldung
            Else
                Anschrift = Kachelanschrift
            End If
        End If

        Dim sAusgabe As New Text.StringBuilder
        ' An empty address yields only the "no request" line, even if a message exists. The
        ' selection report is appended in either case.
        If Anschrift.Trim() = "" Then
            sAusgabe.AppendLine("Für diesen Kartendienst wurde keine Anfrage zusammengesetzt.")
        Else
            sAusgabe.AppendLine("Zuletzt aufgerufen:")
            sAusgabe.AppendLine(Anschrift)
            If Meldung.Trim() <> "" Then
                sAusgabe.AppendLine()
                sAusgabe.AppendLine("Antwort des Dienstes:")
                sAusgabe.AppendLine(Meldung)
            End If
        End If
        If Wahlbericht.Trim <> "" Then
            sAusgabe.AppendLine()
            sAusgabe.AppendLine("Ablauf der Dienstwahl:")
            sAusgabe.AppendLine(Wahlbericht)
        End If

        Return sAusgabe.ToString()
    End Function


    Public Shared Function Kartenherkunft(Dienst As WebTileProvider, Zoom As Integer,
                                         SichtbareKacheln As Integer,
                                         Optional Kachelanschrift As String = "") As String

        If Dienst Is Nothing Then Return "Es ist kein Kartendienst aktiv."

        Dim sAusgabe As New Text.StringBuilder
        ' LiefertVollbild separates whole-image WMS providers, which show the chosen service and
        ' its EPSG, from tile providers, which show the visible tile count and zoom against the
        ' provider's MinZoom to MaxZoom range.
        If Dienst.LiefertVollbild Then
            sAusgabe.AppendLine("Betriebsart: WMS - das Kartenbild wird für jeden Ausschnitt neu gezeichnet.")
            sAusgabe.AppendLine("Kartenart: " & Dienst.Name.Trim())
            Dim oGruppe As clsWMSGruppenDienst = TryCast(Dienst, clsWMSGruppenDienst)
            If oGruppe IsNot Nothing AndAlso oGruppe.Gewaehlt IsNot Nothing Then
                sAusgabe.AppendLine("Dienst: " & oGruppe.Gewaehlt.Titel.Trim() &
                                    " (EPSG " & oGruppe.Gewaehlt.EPSG.ToString() & ")")
                ' Warning shown only when the group is currently using a substitute map.
                If oGruppe.IstErsatzkarte Then
                    sAusgabe.AppendLine("Achtung: Das ist eine Ersatzkarte - in der gewählten " &
                                        "Kartenart trägt hier kein Dienst. Beim Hineinzoomen kommt sie " &
                                        "von selbst zurück.")
                End If
            End If
        Else
            sAusgabe.AppendLine("Betriebsart: Kacheln - die Karte wird aus vorgefertigten Bildern zusammengesetzt.")
            sAusgabe.AppendLine("Dienst: " & Dienst.Name.Trim())
            sAusgabe.AppendLine("Sichtbare Kacheln: " & SichtbareKacheln.ToString())
            sAusgabe.AppendLine("Zoomstufe: " & Zoom.ToString() &
                                " (" & Dienst.MinZoom.ToString() &
                                " bis " & Dienst.MaxZoom.ToString() & ")")
        End If
        If Dienst.Copyright.Trim() <> "" Then
            sAusgabe.AppendLine("Quelle: " & Dienst.Copyright.Trim())
        End If
        sAusgabe.AppendLine()
        sAusgabe.Append(Anfrageauskunft(Dienst, Kachelanschrift))

        Return sAusgabe.ToString()
    End Function


    ''' <summary>
    ''' Looks up the EPSG of a registered provider by GUID. A stored positive code wins. Otherwise
    ''' the code comes from the provider's projection. An unknown GUID makes Finde return Nothing,
    ''' so EpsgAusDienst returns 3857.
    ''' </summary>
    Public Function Epsg(GUID_Provider As String) As Integer
        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(GUID_Provider)
        If _Daten.ContainsKey(nGUID) Then
            Dim nZahl As Integer = _Daten.Item(nGUID).Epsg
            ' Codes of 0 or less, as stored for WMS groups, fall through to derivation from the
            ' provider.
            If nZahl > 0 Then Return nZahl
        End If

        Return EpsgAusDienst(Finde(nGUID))
    End Function


    ''' <summary>
    ''' Same rule as the GUID overload, but starting from a provider object. Nothing gives 3857. A
    ''' provider not in the registry is still resolved from its own projection.
    ''' </summary>
    Public Function Epsg(Dienst As WebTileProvider) As Integer
        If Dienst Is Nothing Then Return 3857

        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(Dienst.Kennung.ToString())
        If _Daten.ContainsKey(nGUID) Then
            Dim nZahl As Integer = _Daten.Item(nGUID).Epsg
            If nZahl > 0 Then Return nZahl
        End If

        Return EpsgAusDienst(Dienst)
    End Function

    ''' <summary>
    ''' Derives an EPSG code only from a WmtsProjektion with a non-blank Proj4 string that
    ''' GetEPSGFromProj4String maps to a positive code. Every other case, including Mercator and URL
    ''' tile providers, falls back to 3857.
    ''' </summary>
    Private Function EpsgAusDienst(Dienst As WebTileProvider) As Integer
        If Dienst Is Nothing Then Return 3857

        Dim oWMTS As WmtsProjektion = TryCast(Dienst.Projektion, WmtsProjektion)
        If oWMTS IsNot Nothing AndAlso oWMTS.Proj4.Trim() <> "" Then
            Dim nZahl As Integer = EpsgAusProj4(oWMTS.Proj4)
            If nZahl > 0 Then Return nZahl
        End If

        Return 3857
    End Function


    ''' <summary>
    ''' Returns the stored group, or "" for an unknown GUID. GruppenSortiert therefore files such
    ''' keys under an empty group name.
    ''' </summary>
    Public Function Gruppe(GUID_Provider As String) As String
        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(GUID_Provider)
        If Not _Daten.ContainsKey(nGUID) Then Return ""

        Return _Daten.Item(nGUID).Gruppe
    End Function

    Public Function Bezeichnung(GUID_Provider As String) As String
        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(GUID_Provider)
        If Not _Daten.ContainsKey(nGUID) Then Return ""

        Return _Daten.Item(nGUID).Bezeichnung
    End Function

    ''' <summary>
    ''' Falls back to 18 for an unknown GUID. MinZoom below falls back to 0, matching the defaults
    ''' the loaders use when MaxZoom or MinZoom is missing.
    ''' </summary>
    Public Function MaxZoom(GUID_Provider As String) As Integer
        Dim nDienst As WebTileProvider = Finde(GUID_Provider)
        If nDienst Is Nothing Then Return 18

        Return nDienst.MaxZoom
    End Function

    Public Function MinZoom(GUID_Provider As String) As Integer
        Dim nDienst As WebTileProvider = Finde(GUID_Provider)
        If nDienst Is Nothing Then Return 0

        Return nDienst.MinZoom
    End Function


    ''' <summary>
    ''' Collects the distinct group names of all providers not excluded, trimmed, as key and value
    ''' of a SortedList. The result is ordered by the list's default string comparer. Several
    ''' providers in one group add that group once.
    ''' </summary>
    Public Function GruppenSortiert(Optional Ausschluss As List(Of String) = Nothing) As SortedList(Of String, String)
        Dim nErgebnis As New SortedList(Of String, String)

        For Each nGUID As String In _Dienste.Keys
            If IstAusgeschlossen(nGUID, Ausschluss) Then Continue For

            Dim nGruppe As String = Gruppe(nGUID).Trim()

            If nErgebnis.ContainsKey(nGruppe) Then Continue For

            nErgebnis.Add(nGruppe, nGruppe)
        Next

        Return nErgebnis
    End Function

    ''' <summary>
    ''' Lists groups for display: first every non-WMS group in sorted order, then the WMS group, if
    ''' present, in a second pass. Example: groups "WMS", "MapTiles" and "WMTS: X" come out as
    ''' MapTiles, WMTS: X, WMS.
    ''' </summary>
    Public Function GruppenInAnzeigeReihenfolge(Optional Ausschluss As List(Of String) = Nothing) As List(Of String)
        Dim nErgebnis As New List(Of String)

        For Each nPaar As KeyValuePair(Of String, String) In GruppenSortiert(Ausschluss)
            If IstWmsGruppe(nPaar.Key) Then Continue For
            nErgebnis.Add(nPaar.Key)
        Next

        For Each nPaar As KeyValuePair(Of String, String) In GruppenSortiert(Ausschluss)
            If IstWmsGruppe(nPaar.Key) Then nErgebnis.Add(nPaar.Key)
        Next

        Return nErgebnis
    End Function

    ''' <summary>
    ''' A Nothing name is treated as "". The comparison ignores case and outer blanks, so " wms "
    ''' counts as the WMS group.
    ''' </summary>
    Public Shared Function IstWmsGruppe(GruppenName As String) As Boolean
        Return String.Equals(If(GruppenName, "").Trim(), GruppeWms, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns providers keyed by caption, filtered to one group when GruppenName is not blank. The
    ''' group comparison is trimmed but case-sensitive. Excluded GUIDs are dropped. Keys must be
    ''' unique in a SortedList, so repeated captions get a numbered suffix.
    ''' </summary>
    Public Function DiensteSortiert(Optional GruppenName As String = "",
                                    Optional Ausschluss As List(Of String) = Nothing) _
                                    As SortedList(Of String, WebTileProvider)

        Dim nErgebnis As New SortedList(Of String, WebTileProvider)

        For Each nGUID As String In _Dienste.Keys
            If GruppenName.Trim() <> "" AndAlso Gruppe(nGUID).Trim() <> GruppenName.Trim() Then Continue For

            If IstAusgeschlossen(nGUID, Ausschluss) Then Continue For

            Dim nName As String = Bezeichnung(nGUID)
            ' The counter starts at 2 and rises until the key is free. Example: a second "Karte"
            ' becomes "Karte (2)", and a third becomes "Karte (3)" because "Karte (2)" is then
            ' taken. The suffix is built from the trimmed caption.
            If nErgebnis.ContainsKey(nName) Then
                ' gleicher Name mehr als einmal vorhanden
                Dim nZaehler = 1
                Dim nNeu As String
                Do
                    nZaehler = nZaehler + 1
                    nNeu = nName.Trim() & " (" & nZaehler.ToString() & ")"
                Loop While nErgebnis.ContainsKey(nNeu)
                nName = nNeu
            End If

            nErgebnis.Add(nName, _Dienste(nGUID))
        Next

        Return nErgebnis
    End Function

    ''' <summary>
    ''' Treats a Nothing exclusion list as empty. Each entry is compared with GUID_Equal rather than
    ''' by plain string equality, so spellings that differ from the FormatGUID_Std key form can
    ''' still match.
    ''' </summary>
    Private Shared Function IstAusgeschlossen(GUID_Provider As String, Ausschluss As List(Of String)) As Boolean
        If Ausschluss Is Nothing Then Return False

        For Each nGUID As String In Ausschluss
            If clsGlobalFunctions.GUID_Equal(nGUID, GUID_Provider) Then Return True
        Next

        Return False
    End Function


    ''' <summary>
    ''' Central registration. A Nothing provider is ignored, and a blank caption is replaced by the
    ''' provider's Name. Assignment through Item overwrites an existing key, so the first-wins rule
    ''' depends on the callers checking Vorhanden first.
    ''' </summary>
    Private Sub Nimm(Dienst As WebTileProvider, Gruppe As String, Bezeichnung As String, Epsg As Integer)
        If Dienst Is Nothing Then Return

        Dim nDaten As New udtDienstDaten
        nDaten.Gruppe = Gruppe
        nDaten.Bezeichnung = If(Bezeichnung.Trim() = "", Dienst.Name, Bezeichnung)
        nDaten.Epsg = Epsg

        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(Dienst.Kennung.ToString())
        _Dienste.Item(nGUID) = Dienst
        _Daten.Item(nGUID) = nDaten
    End Sub

    ''' <summary>
    ''' Removes every provider whose key is not the GUID of one of the built-in enum values,
    ''' disposing those that implement IDisposable. Both dictionaries are cleared of the key, so a
    ''' following load call starts from the built-ins only. _Uebergangen is left as it is.
    ''' </summary>
    Public Sub EntferneGeladene()
        Dim nVorgaben As New List(Of String)
        For Each nArt As clsMapFunctions.eStandardWebTileMaps In [Enum].GetValues(GetType(clsMapFunctions.eStandardWebTileMaps))
            nVorgaben.Add(clsMapFunctions.GetGUIDFromEnum(nArt))
        Next

        ' Iterates over a copy of the keys, because removing from a Dictionary while enumerating
        ' its live Keys collection throws InvalidOperationException.
        For Each nGUID As String In New List(Of String)(_Dienste.Keys)
            If nVorgaben.Contains(nGUID) Then Continue For

            Dim nEntsorg As IDisposable = TryCast(_Dienste.Item(nGUID), IDisposable)
            If nEntsorg IsNot Nothing Then nEntsorg.Dispose()
            _Dienste.Remove(nGUID)
            _Daten.Remove(nGUID)
        Next
    End Sub


    ''' <summary>
    ''' Loads tile services in a fixed order: the database table, then service files, then local
    ''' map-tile stores. Because later sources skip GUIDs already present, a GUID found in the table
    ''' shadows a file with the same GUID. Returns the number of newly registered providers.
    ''' </summary>
    Public Function AddWMTSProvider(Connection As Object, XMLFilesFolder As String,
                                    MapTilesFolder As String, AppType As Integer) As Integer

        Dim nAnzahl As Integer = 0

        nAnzahl = nAnzahl + AusTabelleWmts(Connection, AppType)
        nAnzahl = nAnzahl + AusDienstdateien(XMLFilesFolder, AppType)
        nAnzahl = nAnzahl + AusKartenbestaenden(MapTilesFolder)

        Return nAnzahl
    End Function


    ''' <summary>
    ''' Reads tile-service rows from tblConfigWMTS and registers each one that AusZeile can build.
    ''' Returns 0 without error when there is no connection, no table or no result set.
    ''' </summary>
    Private Function AusTabelleWmts(Connection As Object, AppType As Integer) As Integer
        If Connection Is Nothing Then Return 0

        Dim oAccess As New clsAccess

        If Not oAccess.ExistTable(Connection, "tblConfigWMTS", Nothing, False) Then Return 0

        ' Keeps rows not flagged as deleted whose Bundesland lies strictly between the two bounds
        ' in the WHERE clause.
        Dim oDataset As DataSet = oAccess.GetDataSet(Connection,
                                                    "SELECT * FROM tblConfigWMTS " &
                                                    "WHERE NOT Flag_Deleted=1 AND " &
                                                    "Bundesland > 20000 AND Bundesland < 20018",
                                                    0, False, Nothing, True, 0)
        If oDataset Is Nothing OrElse oDataset.Tables.Count = 0 Then Return 0

        Dim nAnzahl As Integer = 0
        Try
            For Each nRow As DataRow In oDataset.Tables(0).Rows
                Dim nGrund As String = ""
                ' AusZeile sets nGrund only for some failures, so a row may be dropped without an
                ' entry in _Uebergangen.
                Dim nDienst As WebTileProvider = AusZeile(nRow, AppType, nGrund)
                If nDienst Is Nothing Then
                    MerkeUebergangen(clsGlobalFunctions.NZ(nRow("Caption"), "").ToString(), nGrund)
                    Continue For
                End If
                If Vorhanden(nDienst.Kennung.ToString()) Then Continue For

                ' The group is "WMTS: " plus the Bundesland name of the row. The EPSG stored in
                ' _Daten comes from the row's Proj4 text, and a result of 0 or less leaves Epsg()
                ' to derive it from the projection.
                Nimm(nDienst, "WMTS: " &
                     clsGlobalFunctions.GetBundeslandName(CType(CInt(clsGlobalFunctions.NZ(nRow("Bundesland"), 0)), NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)),
                     clsGlobalFunctions.NZ(nRow("Caption"), "").ToString(),
                     EpsgAusProj4(clsGlobalFunctions.NZ(nRow("Proj4"), "").ToString()))
                nAnzahl = nAnzahl + 1
            Next
        Finally
            ' Disposes the data set in Finally, so it is released even when building a row throws
            ' and the exception leaves the method.
            oDataset.Dispose()
        End Try

        Return nAnzahl
    End Function


    ''' <summary>
    ''' Searches the folder and its subfolders for *.mwtsx files whose XML root is WMTSData, builds
    ''' a provider from each, and registers the new ones. A missing or blank folder returns 0.
    ''' </summary>
    Private Function AusDienstdateien(XMLFilesFolder As String, AppType As Integer) As Integer
        If XMLFilesFolder Is Nothing OrElse XMLFilesFolder.Trim() = "" Then Return 0
        If Not IO.Directory.Exists(XMLFilesFolder) Then Return 0

        Dim oSearch As New BaseClasses.clsFileSearch(XMLFilesFolder, "*.*", "*")
        oSearch.IsSearchInSubDirectorys = True
        oSearch.Search(New IO.DirectoryInfo(XMLFilesFolder), "*.mwtsx", Nothing)

        Dim nAnzahl As Integer = 0
        For Each oFile As IO.FileInfo In oSearch.Files
            ' Wurzel returns Nothing for unreadable XML or a different root name, and such files
            ' are skipped without a recorded reason.
            Dim nWurzel As Xml.XmlNode = Wurzel(oFile.FullName, "WMTSData")
            If nWurzel Is Nothing Then Continue For
            Dim nGrund As String = ""

            Dim nDienst As WebTileProvider = AusDienstdatei(nWurzel, oFile.FullName, AppType, nGrund)
            If nDienst Is Nothing Then
                MerkeUebergangen(oFile.Name, nGrund)
                Continue For
            End If
            If Vorhanden(nDienst.Kennung.ToString()) Then Continue For

            ' Used only to build the default group name. It stays 20016 unless the file holds a
            ' numeric Bundesland element.
            Dim nBundesland As Integer = 20016
            If BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.GetXMLChildValue(nWurzel, "Bundesland")) Then _
                nBundesland = CInt(clsGlobalFunctions.GetXMLChildValue(nWurzel, "Bundesland"))

            ' A non-blank GroupName element in the file overrides the "WMTS: <Bundesland>"
            ' default.
            Dim nGruppe As String = clsGlobalFunctions.GetXMLChildValue(nWurzel, "GroupName").Trim()
            If nGruppe = "" Then nGruppe = "WMTS: " & clsGlobalFunctions.GetBundeslandName(CType(nBundesland, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender))

            Nimm(nDienst, nGruppe, nDienst.Name,
                 EpsgAusProj4(clsGlobalFunctions.GetXMLChildValue(nWurzel, "Proj4")))
            nAnzahl = nAnzahl + 1
        Next

        Return nAnzahl
    End Function

    ''' <summary>
    ''' Builds a tile provider from a service-file root element. ID_LayerType defaults to 1. Type 2
    ''' gives a URL provider in Mercator. Types 1 and 3 give a numbered-tile provider on a WMTS
    ''' projection, with type 3 also taking an overlay URL. Every other type returns Nothing. Grund
    ''' is set only when the projection cannot be built.
    ''' </summary>
    Private Shared Function AusDienstdatei(oWurzel As Xml.XmlNode, Pfad As String, AppType As Integer,
                                           Optional ByRef Grund As String = "") As WebTileProvider
        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.GetXMLChildValue(oWurzel, "GUID_WMTS"))
        ' A missing or malformed GUID_WMTS rejects the file, because every registry key derives
        ' from it.
        If Not clsGlobalFunctions.IsGUID(nGUID) Then Return Nothing

        Dim nBez As String = clsGlobalFunctions.GetXMLChildValue(oWurzel, "Caption").Trim()
        If nBez = "" Then nBez = IO.Path.GetFileNameWithoutExtension(Pfad)

        Dim nArt As Integer = 1

        If BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.GetXMLChildValue(oWurzel, "ID_LayerType")) Then _
            nArt = CInt(clsGlobalFunctions.GetXMLChildValue(oWurzel, "ID_LayerType"))

        Dim nMuster As String = Platzhalter(clsGlobalFunctions.GetXMLChildValue(oWurzel, "UrlFormat"), AppType)
        ' Type 2 needs only a URL pattern. The zoom range defaults to 0 through 18, and no
        ' projection data from the file is read.
        If nArt = 2 Then
            If nMuster.Trim() = "" Then Return Nothing
            Dim nUrlDienst As New UrlKachelProvider(New Guid(nGUID), nBez, MercatorProjektion.Instanz,
                                                    nMuster, Zahl(oWurzel, "MinZoom", 0),
                                                    Zahl(oWurzel, "MaxZoom", 18), "", False, "")
            nUrlDienst.Copyright = clsGlobalFunctions.GetXMLChildValue(oWurzel, "Copyright")
            Return nUrlDienst
        End If

        If nArt <> 1 AndAlso nArt <> 3 Then Return Nothing

        Dim nZahlen() As Double = ZahlenListe(clsGlobalFunctions.GetXMLChildValue(oWurzel, "ScaleDenominator"))
        Dim nRastern() As KachelGroesse = Rasterliste(clsGlobalFunctions.GetXMLChildValue(oWurzel, "MatrixSize"))
        ' Either list being missing or malformed rejects the file, because the WMTS projection
        ' needs both the scale denominators and the matrix sizes.
        If nZahlen Is Nothing OrElse nRastern Is Nothing Then Return Nothing

        ' Missing bounds are read as 0.0 by Kommazahl. The corners are passed in west, north,
        ' east, south order.
        Dim nAusdehnung As RechteckLatLng = RechteckLatLng.AusKanten(Kommazahl(oWurzel, "MinLongitude"),
                                                                     Kommazahl(oWurzel, "MaxLatitude"),
                                                                     Kommazahl(oWurzel, "MaxLongitude"),
                                                                     Kommazahl(oWurzel, "MinLatitude"))
        Dim nProjektion As WmtsProjektion
        ' The tile edge is fixed at 256 here. AusZeile, by contrast, reads it from the TileSize
        ' column.
        Try
            nProjektion = WmtsProjektion.AusProj4(clsGlobalFunctions.GetXMLChildValue(oWurzel, "Proj4"),
                                                  Kommazahl(oWurzel, "OriginX"), Kommazahl(oWurzel, "OriginY"),
                                                  nZahlen, nRastern, nAusdehnung,
                                                  256)
        Catch ex As Proj4Ausnahme
            Grund = "Das Bezugssystem lässt sich nicht als Kachelraster führen: " & ex.Message
            Return Nothing
        End Try

        ' The overlay pattern is read only for type 3. The Y axis counts as inverted only when the
        ' InvertedAxisY element is exactly "1" after trimming.
        Dim nWMTS As New NummernKachelProvider(New Guid(nGUID), nBez, nProjektion,
                                               nMuster, Zahl(oWurzel, "MinZoom", 0), Zahl(oWurzel, "MaxZoom", 18),
                                               If(nArt = 3,
                                                  Platzhalter(clsGlobalFunctions.GetXMLChildValue(oWurzel, "UrlFormatOverlay"), AppType),
                                                   ""),
                                               clsGlobalFunctions.GetXMLChildValue(oWurzel, "InvertedAxisY").Trim() = "1",
                                               clsGlobalFunctions.GetXMLChildValue(oWurzel, "Copyright"))
        ' Access data is keyed by the URL pattern with its #APPTYPE# placeholder already replaced.
        nWMTS.Zugang = ZugangAusDatei(oWurzel, nMuster)

        Return nWMTS
    End Function


    ''' <summary>
    ''' Scans only the top level of the folder. Each .mbtiles file becomes a provider, and each
    ''' subfolder is offered to AusVerzeichnis. All of them are filed under the group "MapTiles",
    ''' with their EPSG derived from the provider.
    ''' </summary>
    Private Function AusKartenbestaenden(MapTilesFolder As String) As Integer
        If MapTilesFolder Is Nothing OrElse MapTilesFolder.Trim() = "" Then Return 0
        If Not IO.Directory.Exists(MapTilesFolder) Then Return 0

        Dim oWurzel As New IO.DirectoryInfo(MapTilesFolder)

        Dim nAnzahl As Integer = 0

        For Each nFile As IO.FileInfo In oWurzel.GetFiles()
            If nFile.Extension.Trim().ToLower() = ".maptiles" Then
                ' altes SQL-Server-Compact-Format - nicht mehr unterstützt
                MerkeUebergangen(nFile.Name, "Das Format .maptiles (SQL Server Compact) wird nicht " &
                                 "mehr unterstützt. Bitte den Bestand in eine .mbtiles-Datei umwandeln.")
                Continue For
            End If

            If nFile.Extension.Trim().ToLower() <> ".mbtiles" Then Continue For

            ' A file that AusDatei cannot open is recorded with a reason, while a subfolder that
            ' AusVerzeichnis rejects below is skipped silently.
            Dim nDienst As WebTileProvider = OertlicherKachelProvider.AusDatei(nFile.FullName)
            If nDienst Is Nothing Then
                MerkeUebergangen(nFile.Name, "Die Datei ist kein lesbarer Kachelbestand - " &
                                 "fehlende Tabelle tiles, Vektorkacheln oder kein SQLite-Treiber.")
                Continue For
            End If
            If Vorhanden(nDienst.Kennung.ToString()) Then Continue For

            Nimm(nDienst, "MapTiles", nDienst.Name, EpsgAusDienst(nDienst))
            nAnzahl = nAnzahl + 1
        Next

        ' Every immediate subfolder is tried, so folders that hold no tile store simply yield
        ' Nothing and are skipped.
        For Each oDir As IO.DirectoryInfo In oWurzel.GetDirectories()
            Dim nDienst As WebTileProvider = OertlicherKachelProvider.AusVerzeichnis(oDir.FullName)
            If nDienst Is Nothing Then Continue For
            If Vorhanden(nDienst.Kennung.ToString()) Then Continue For

            Nimm(nDienst, "MapTiles", nDienst.Name, EpsgAusDienst(nDienst))
            nAnzahl = nAnzahl + 1
        Next

        Return nAnzahl
    End Function


    ''' <summary>
    ''' Builds a tile provider from one tblConfigWMTS row, using the same type rules as
    ''' AusDienstdatei. Optional columns (ID_LayerType, UrlFormatOverlay, TileSize, ID_AuthType,
    ''' Username, Password) are checked before they are read, while the core columns are read
    ''' directly. Types 1 and 3 additionally require a non-blank Proj4. Grund is set only when the
    ''' projection fails.
    ''' </summary>
    Public Shared Function AusZeile(oRow As DataRow, AppType As Integer,
                                    Optional ByRef Grund As String = "") As WebTileProvider
        If oRow Is Nothing Then Return Nothing

        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(oRow("GUID_WMTS"), "").ToString())
        If Not clsGlobalFunctions.IsGUID(nGUID) Then Return Nothing

        Dim nArt As Integer = 1  'Standard
        If oRow.Table.Columns.Contains("ID_LayerType") Then
            nArt = CInt(clsGlobalFunctions.NZ(oRow("ID_LayerType"), 1))
        End If

        ' A URL provider ignores the projection columns and always uses the shared Mercator
        ' instance.
        If nArt = 2 Then
            Dim nUrlMuster As String = Platzhalter(clsGlobalFunctions.NZ(oRow("UrlFormat"), "").ToString(), AppType)
            If nUrlMuster.Trim() = "" Then Return Nothing

            Dim nUrlDienst As New UrlKachelProvider(New Guid(nGUID),
                clsGlobalFunctions.NZ(oRow("Caption"), "").ToString(),
                MercatorProjektion.Instanz, nUrlMuster, CInt(clsGlobalFunctions.NZ(oRow("MinZoom"), 0)),
                CInt(clsGlobalFunctions.NZ(oRow("MaxZoom"), 18)), "", False, "")
            nUrlDienst.Copyright = clsGlobalFunctions.NZ(oRow("Copyright"), "").ToString()
            Return nUrlDienst
        End If

        If nArt <> 1 AndAlso nArt <> 3 Then Return Nothing

        Dim nProj4 As String = clsGlobalFunctions.NZ(oRow("Proj4"), "").ToString()
        ' Rejects the row without a reason when Proj4 is blank.
        If nProj4.Trim() = "" Then Return Nothing

        Dim nZahlen() As Double = ZahlenListe(clsGlobalFunctions.NZ(oRow("ScaleDenominator"), "").ToString())
        Dim nRastern() As KachelGroesse = Rasterliste(clsGlobalFunctions.NZ(oRow("MatrixSize"), "").ToString())
        If nZahlen Is Nothing OrElse nRastern Is Nothing Then Return Nothing

        ' The tile edge comes from the first number in the TileSize column, or is 256 when that
        ' number is missing or invalid.
        Dim nKante As Integer = Kachelkante(oRow)
        Dim nAusdehnung As RechteckLatLng = RechteckLatLng.AusKanten(BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(oRow("MinLongitude"), 0)),
                                                                     BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(oRow("MaxLatitude"), 0)),
                                                                     BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(oRow("MaxLongitude"), 0)),
                                                                     BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(oRow("MinLatitude"), 0)))
        Dim nProjektion As WmtsProjektion
        Try
            nProjektion = WmtsProjektion.AusProj4(nProj4,
                                                  BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(oRow("OriginX"), 0)),
                                                  BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(oRow("OriginY"), 0)),
                                                  nZahlen, nRastern, nAusdehnung,
                                                  nKante)
        Catch ex As Proj4Ausnahme
            Grund = "Das Bezugssystem lässt sich nicht als Kachelraster führen: " & ex.Message
            Return Nothing
        End Try

        Dim nMuster As String = Platzhalter(clsGlobalFunctions.NZ(oRow("UrlFormat"), "").ToString(), AppType)
        Dim nMusterOverlay As String = ""
        ' The overlay pattern needs both type 3 and an existing UrlFormatOverlay column. Otherwise
        ' the provider gets an empty overlay.
        If nArt = 3 AndAlso oRow.Table.Columns.Contains("UrlFormatOverlay") Then
            nMusterOverlay = Platzhalter(clsGlobalFunctions.NZ(oRow("UrlFormatOverlay"), "").ToString(), AppType)
        End If

        Dim nDienst As New NummernKachelProvider(New Guid(nGUID),
            clsGlobalFunctions.NZ(oRow("Caption"), "").ToString(),
            nProjektion, nMuster, CInt(clsGlobalFunctions.NZ(oRow("MinZoom"), 0)),
            CInt(clsGlobalFunctions.NZ(oRow("MaxZoom"), 18)),
            nMusterOverlay,
            CBool(clsGlobalFunctions.NZ(oRow("InvertedAxisY"), 0)),
            clsGlobalFunctions.NZ(oRow("Copyright"), "").ToString())
        nDienst.Zugang = ZugangAusZeile(oRow, nMuster)
        Return nDienst
    End Function


    ''' <summary>
    ''' Loads only the database table, without service files or map-tile folders, and returns the
    ''' number of new providers.
    ''' </summary>
    Public Function LadeAusDatenbank(Connection As Object, AppType As Integer) As Integer
        Return AusTabelleWmts(Connection, AppType)
    End Function



    ''' <summary>
    ''' Loads WMS-based tile providers, first from tblConfigWMS and then from *.mwsx files. A GUID
    ''' already present from the table makes the file version be skipped.
    ''' </summary>
    Public Function AddWMSProvider(Connection As Object, XMLFilesFolder As String) As Integer
        Dim nAnzahl As Integer = 0

        nAnzahl = nAnzahl + AusTabelleWms(Connection)
        nAnzahl = nAnzahl + AusWmsDateien(XMLFilesFolder)

        Return nAnzahl
    End Function


    ''' <summary>
    ''' Registers one clsWMSGruppenDienst per non-blank group name in the WMS service collection,
    ''' passing this registry to it. Each is filed under GruppeWms with EPSG 0, so Epsg() asks the
    ''' provider's projection. Returns the number added.
    ''' </summary>
    Public Function AddWMSGruppen(Dienste As clsWMSServices) As Integer
        If Dienste Is Nothing OrElse Dienste.Count = 0 Then Return 0

        Dim nAnzahl As Integer = 0
        For Each oGruppe As Object In Dienste.Groups
            Dim nName As String = If(oGruppe Is Nothing, "", oGruppe.ToString()).Trim()
            If nName = "" Then Continue For

            Dim oDienst As New clsWMSGruppenDienst(nName, Dienste, Me)
            ' A group service without a Kennung cannot be keyed, so it is skipped.
            If oDienst.Kennung = Guid.Empty Then Continue For
            If Vorhanden(oDienst.Kennung.ToString()) Then Continue For

            Nimm(oDienst, GruppeWms, nName, 0)
            nAnzahl = nAnzahl + 1
        Next

        Return nAnzahl
    End Function


    ''' <summary>
    ''' Builds WMS tile providers from tblConfigWMS rows of layer type 3. The table must exist and
    ''' contain ID_LayerType and GUID_WMS, or nothing is loaded. Each row needs a valid, new GUID
    ''' and an SRS that parses to an EPSG number. The box and raster then come from BaueWms.
    ''' </summary>
    Private Function AusTabelleWms(Connection As Object) As Integer
        If Connection Is Nothing Then Return 0

        Dim oAccess As New clsAccess

        If Not oAccess.ExistTable(Connection, "tblConfigWMS", Nothing, False) Then Return 0
        If Not oAccess.ExistField(Connection, "tblConfigWMS", "ID_LayerType", Nothing) Then Return 0
        If Not oAccess.ExistField(Connection, "tblConfigWMS", "GUID_WMS", Nothing) Then Return 0

        ' Same deletion and Bundesland filter as the WMTS table, further restricted to
        ' ID_LayerType 3.
        Dim oDataset As DataSet = oAccess.GetDataSet(Connection,
                                                    "SELECT * FROM tblConfigWMS " &
                                                    "WHERE NOT Flag_Deleted=1 AND " &
                                                    "Bundesland > 20000 AND Bundesland < 20018 AND " &
                                                    "ID_LayerType=3",
                                                    0, False, Nothing, True, 0)
        If oDataset Is Nothing OrElse oDataset.Tables.Count = 0 Then Return 0

        Dim nAnzahl As Integer = 0

        Dim oProj As New clsProjection

        Try
            For Each nRow As DataRow In oDataset.Tables(0).Rows
                Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(nRow("GUID_WMS"), "").ToString())
                If Not clsGlobalFunctions.IsGUID(nGUID) Then Continue For
                If Vorhanden(nGUID) Then Continue For

                Dim nSRS As String = clsGlobalFunctions.NZ(nRow("SRS"), "").ToString()
                ' EpsgAusText accepts "EPSG:25832" or "25832". Any other form yields 0, and the
                ' row is recorded and skipped.
                Dim nEPSG As Integer = EpsgAusText(nSRS)
                If nEPSG = 0 Then
                    MerkeUebergangen(clsGlobalFunctions.NZ(nRow("Titel"), "").ToString(),
                                     "Die Zeile nennt kein Bezugssystem.")
                    Continue For
                End If

                Dim xMin As Double = BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(nRow("xMinBBox"), 0))
                Dim yMin As Double = BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(nRow("yMinBBox"), 0))
                Dim xMax As Double = BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(nRow("xMaxBBox"), 0))
                Dim yMax As Double = BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.NZ(nRow("yMaxBBox"), 0))
                Dim nGrund As String = ""
                ' The box columns go through RechneAusdehnungNachWGS84 with the row's EPSG before
                ' the projection step below.
                clsWMSService.RechneAusdehnungNachWGS84(xMin, yMin, xMax, yMax, nEPSG, nGrund)

                ' The corners are passed through ProjectPoint from 4326 to the service's EPSG, so
                ' BaueWms checks width and height in the service's own units.
                oProj.ProjectPoint(xMin, yMin, 4326, nEPSG)
                oProj.ProjectPoint(xMax, yMax, 4326, nEPSG)

                Dim nFehler As String = ""
                ' On failure BaueWms sets nFehler, and the row is recorded under its Titel.
                Dim nDienst As WmsKachelProvider = BaueWms(New Guid(nGUID),
                    clsGlobalFunctions.NZ(nRow("Titel"), "").ToString(), nEPSG,
                    xMin, yMin, xMax, yMax, oProj, nFehler)
                If nDienst Is Nothing Then
                    MerkeUebergangen(clsGlobalFunctions.NZ(nRow("Titel"), "").ToString(), nFehler)
                    Continue For
                End If

                With nDienst
                    .Copyright = clsGlobalFunctions.NZ(nRow("Copyright"), "").ToString()
                    .Grundanschrift = clsGlobalFunctions.NZ(nRow("BasisURL"), "").ToString()
                    .Ebene = clsGlobalFunctions.NZ(nRow("Layer"), "").ToString()
                    .Format = clsGlobalFunctions.NZ(nRow("Format"), "").ToString()
                    .Koordinatensystem = "EPSG:" & nEPSG.ToString()
                    .Darstellung = clsGlobalFunctions.NZ(nRow("Styles"), "").ToString()
                    .Zusatzebenen = clsGlobalFunctions.NZ(nRow("MergeLayers"), "").ToString()
                    .FreifarbeZusatz = CInt(clsGlobalFunctions.NZ(nRow("MergeLayersTransparent"), 0))
                    .Freifarbe = CInt(clsGlobalFunctions.NZ(nRow("Transparent"), 0))
                    .Durchsichtig = CBool(clsGlobalFunctions.NZ(nRow("UseTransparent"), 0))
                    ' Access data for a WMS row is keyed by the base URL rather than by a tile
                    ' pattern.
                    .Zugang = ZugangAusWmsZeile(nRow, clsGlobalFunctions.NZ(nRow("BasisURL"), "").ToString())
                End With
                ' WMS rows are filed under "WMTS: " plus the Bundesland name, like the tile rows,
                ' and keep the EPSG parsed from SRS.
                Nimm(nDienst, "WMTS: " & clsGlobalFunctions.GetBundeslandName(CType(CInt(clsGlobalFunctions.NZ(nRow("Bundesland"), 0)), NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)),
                     clsGlobalFunctions.NZ(nRow("Titel"), "").ToString(), nEPSG)
                nAnzahl = nAnzahl + 1
            Next
        Finally
            oDataset.Dispose()
        End Try

        Return nAnzahl
    End Function


    ''' <summary>
    ''' Loads *.mwsx files from the folder tree. Only files with a GUID, the WMTSBaseLayer type and
    ''' an EPSG that IsMetrisch accepts are used. Their WGS84 bounds are projected into the service
    ''' EPSG and handed to BaueWms. Files filtered out here leave no entry in _Uebergangen.
    ''' </summary>
    Private Function AusWmsDateien(XMLFilesFolder As String) As Integer
        If XMLFilesFolder Is Nothing OrElse XMLFilesFolder.Trim() = "" Then Return 0
        If Not IO.Directory.Exists(XMLFilesFolder) Then Return 0

        Dim oEPSG As New clsCoordinateSystems
        Dim oProj As New clsProjection

        Dim oSearch As New BaseClasses.clsFileSearch(XMLFilesFolder, "*.*", "*")
        oSearch.IsSearchInSubDirectorys = True
        oSearch.Search(New IO.DirectoryInfo(XMLFilesFolder), "*.mwsx", Nothing)

        Dim nAnzahl As Integer = 0

        For Each oFile As IO.FileInfo In oSearch.Files
            Dim oDienst As New clsWMSService(oFile.FullName)
            If clsGlobalFunctions.GUID_Empty(oDienst.GUID_WMS) Then Continue For
            If oDienst.LayerType <> clsWMSService.eLayerType.WMTSBaseLayer Then Continue For
            If Not oEPSG.IsMetrisch(oDienst.EPSG) Then Continue For

            Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(oDienst.GUID_WMS)
            If Vorhanden(nGUID) Then Continue For

            Dim xMin As Double = oDienst.xMinWGS84
            Dim yMin As Double = oDienst.yMinWGS84
            Dim xMax As Double = oDienst.xMaxWGS84
            Dim yMax As Double = oDienst.yMaxWGS84

            ' Projects the WGS84 corners into the service's EPSG before BaueWms, as AusTabelleWms
            ' does with its box.
            oProj.ProjectPoint(xMin, yMin, 4326, oDienst.EPSG)
            oProj.ProjectPoint(xMax, yMax, 4326, oDienst.EPSG)

            Dim nFehler As String = ""
            Dim oKachel As WmsKachelProvider = BaueWms(New Guid(nGUID), oDienst.Titel,
                oDienst.EPSG, xMin, yMin, xMax, yMax, oProj, nFehler)
            If oKachel Is Nothing Then
                MerkeUebergangen(oDienst.Titel, nFehler)
                Continue For
            End If

            With oKachel
                .Copyright = oDienst.Copyright
                .Grundanschrift = oDienst.BasisURL
                .Ebene = oDienst.Layer
                .Format = oDienst.Format
                .Koordinatensystem = "EPSG:" & oDienst.EPSG.ToString()
                .Darstellung = oDienst.Styles
                .Zusatzebenen = oDienst.MergeLayers
                .FreifarbeZusatz = oDienst.MergeLayersTransparent
                .Freifarbe = oDienst.Transparent
                .Durchsichtig = oDienst.UseTransparent
                ' The stored password goes through Kennwort, so a value that cannot be decrypted
                ' ends up as "".
                .Zugang = clsWebTileZugang.FuerWmsDienst(CInt(oDienst.AuthType), oDienst.BasisURL,
                      oDienst.Username, Kennwort(oDienst.Password))
            End With
            Nimm(oKachel, "WMTS: " & clsGlobalFunctions.GetBundeslandName(oDienst.Bundesland), oDienst.Titel, oDienst.EPSG)
            nAnzahl = nAnzahl + 1
        Next

        Return nAnzahl
    End Function


    ' ---------- WMS - aktive Ebene bei einer Dienstgruppe ----------

    Public Function BaueGruppenKachel(Dienst As clsWMSService,
                                      ByRef Grund As String) As WmsKachelProvider
        ' Builds a WMS tile provider for one service of a group, without registering it in this
        ' class. Each failure writes a reason into Grund, including those that BaueWms writes, and
        ' returns Nothing.
        If Dienst Is Nothing Then
            Grund = "Kein Dienst übergeben."
            Return Nothing
        End If

        Dim nGUID As String = clsGlobalFunctions.FormatGUID_Std(Dienst.GUID_WMS)
        If Not clsGlobalFunctions.IsGUID(nGUID) Then
            Grund = "Der Dienst führt keine gültige Kennung."
            Return Nothing
        End If

        Dim nEPSG As Integer = Dienst.EPSG
        If nEPSG = 0 Then
            Grund = "Der Dienst nennt kein Bezugssystem."
            Return Nothing
        End If

        Dim oProj As New clsProjection
        Dim xMin As Double = Dienst.xMinWGS84
        Dim yMin As Double = Dienst.yMinWGS84
        Dim xMax As Double = Dienst.xMaxWGS84
        Dim yMax As Double = Dienst.yMaxWGS84
        ' When all four WGS84 bounds are zero, the fixed box from the existing comment is used, so
        ' BaueWms still gets a positive width and height.
        If xMin = 0.0 AndAlso yMin = 0.0 AndAlso xMax = 0.0 AndAlso yMax = 0.0 Then
            ' keine Ausdehnung bekannt - Bundesrepublik als Rückfall
            xMin = 5.5 : yMin = 47.0
            xMax = 15.5 : yMax = 55.5
        End If
        ' The corners go from 4326 into the service's EPSG, so BaueWms receives projected values.
        oProj.ProjectPoint(xMin, yMin, 4326, nEPSG)
        oProj.ProjectPoint(xMax, yMax, 4326, nEPSG)

        Dim nKachel As WmsKachelProvider = BaueWms(
            New Guid(nGUID), Dienst.Titel, nEPSG, xMin, yMin, xMax, yMax, oProj, Grund)

        If nKachel Is Nothing Then Return Nothing

        With nKachel
            .Copyright = Dienst.Copyright
            .Grundanschrift = Dienst.BasisURL
            .Ebene = Dienst.Layer
            .Format = Dienst.Format
            ' Takes the service's SRS text unchanged, whereas the table and file loaders build
            ' "EPSG:" plus the number.
            .Koordinatensystem = Dienst.SRS
            .Darstellung = Dienst.Styles
            .Zusatzebenen = Dienst.MergeLayers
            .FreifarbeZusatz = Dienst.MergeLayersTransparent
            .Freifarbe = Dienst.Transparent
            .Durchsichtig = Dienst.UseTransparent
            ' Passes UsernameIntern and PasswordIntern directly, without going through Kennwort.
            .Zugang = clsWebTileZugang.FuerWmsDienst(CInt(Dienst.AuthType), Dienst.BasisURL,
                  Dienst.UsernameIntern, Dienst.PasswordIntern)
        End With

        Return nKachel

    End Function


    ''' <summary>
    ''' Supplies the tile-grid origin and raster edge for a supported EPSG code through the ByRef
    ''' parameters, and returns False for any other code. Callers must check the result, because for
    ''' an unsupported code the origin values are left untouched.
    ''' </summary>
    Private Shared Function RasterFuerEpsg(Epsg As Integer, ByRef UrsprungX As Double,
                                           ByRef UrsprungY As Double, ByRef Kante As Double) As Boolean
        ' Set before the Select Case, so every case that does not assign its own Kante uses
        ' RasterKante.
        Kante = RasterKante

        Select Case Epsg
            Case 25831  'UTM Z31
                UrsprungX = 250000.0
                UrsprungY = 6250000.0

            Case 25832  'ETRS89/UTM32
                UrsprungX = -46133.17
                UrsprungY = 6301219.54

            Case 25833
                UrsprungX = -250000.0
                UrsprungY = 6250000.0

            Case 325833
                UrsprungX = 2750000.0
                UrsprungY = 6250000.0

            Case 5650, 3325833
                UrsprungX = 32750000.0
                UrsprungY = 6250000.0

            Case 4647, 3225832
                UrsprungX = 31953866.83
                UrsprungY = 6301219.54

            Case 31466
                UrsprungX = 2000000.0
                UrsprungY = 6250000.0

            Case 31467
                UrsprungX = 3000000.0
                UrsprungY = 6250000.0

            Case 31468
                UrsprungX = 4000000.0
                UrsprungY = 6250000.0

            Case 31469
                UrsprungX = 5000000.0
                UrsprungY = 6250000.0

            Case 2397
                UrsprungX = 3000000.0
                UrsprungY = 6250000.0

            Case 2398
                UrsprungX = 4000000.0
                UrsprungY = 6250000.0

            Case 2399
                UrsprungX = 5000000.0
                UrsprungY = 6250000.0

            Case 3398
                UrsprungX = 4000000.0
                UrsprungY = 6250000.0

            Case 3399
                UrsprungX = 5000000.0
                UrsprungY = 6250000.0

            Case 3068
                UrsprungX = -50000.0
                UrsprungY = 100000.0

            Case 3034
                UrsprungX = 500000.0
                UrsprungY = 5500000.0
                Kante = 7000000.0

            Case 3035
                UrsprungX = 1000000.0
                UrsprungY = 6000000.0
                Kante = 7000000.0

            Case 3857, 900913
                UrsprungX = -20037508.342789244
                UrsprungY = 20037508.342789244
                Kante = 40075016.68557849

            Case 6933
                UrsprungX = -17367530.45
                UrsprungY = 17367530.45
                Kante = 34735060.9

            Case 4178, 4258, 4314, 4326
                UrsprungX = -180.0
                UrsprungY = 90.0
                Kante = 360.0

            ' An unlisted code makes BaueWms reject the service with a reason.
            Case Else
                Return False
        End Select

        Return True
    End Function


    ''' <summary>
    ''' Turns a projected box into a WMTS-style projection and a WmsKachelProvider. It looks up
    ''' Proj4, checks the box, takes origin and edge from RasterFuerEpsg, and derives one scale
    ''' denominator and matrix size per level by halving from a single tile. It then converts the
    ''' box back to WGS84 edges and sets the zoom range to cover every level.
    ''' </summary>
    Private Shared Function BaueWms(Kennung As Guid, Name As String, Epsg As Integer,
                                    xMin As Double, yMin As Double, xMax As Double, yMax As Double,
                                    oProj As clsProjection, Optional ByRef Grund As String = "") As WmsKachelProvider
        Dim nUrsprungX As Double
        Dim nUrsprungY As Double
        Dim nKante As Double

        Dim oEPSG As New clsCoordinateSystems
        Dim nProj4 As String = oEPSG.GetProj4String(Epsg)
        ' Without a Proj4 string for the EPSG no projection can be built. The failure is reported
        ' through Grund.
        If nProj4.Trim() = "" Then
            Grund = "Zu EPSG " & Epsg & " ist keine Proj4-Angabe hinterlegt."
            Return Nothing
        End If

        Dim nBreite As Double = xMax - xMin
        Dim nHoehe As Double = yMax - yMin
        ' Rejects zero or negative width or height, such as swapped corners or an all-zero box.
        If nBreite <= 0.0 OrElse nHoehe <= 0.0 Then
            Grund = "Der angegebene Gültigkeitsbereich ist leer oder verdreht."
            Return Nothing
        End If

        ' Unsupported systems are rejected here, before any raster is computed.
        If Not RasterFuerEpsg(Epsg, nUrsprungX, nUrsprungY, nKante) Then
            Grund = "Für EPSG " & Epsg & " ist kein Kachelraster hinterlegt; geführt werden nur die Bezugssysteme aus eKnownEPSGSystems."
            Return Nothing
        End If

        ' For systems that IsMetrisch does not report as metric, the edge is multiplied by the
        ' factor in the next line before the division.
        Dim nMeter As Double = nKante
        If Not oEPSG.IsMetrisch(Epsg) Then nMeter = nKante * 111319.49079327357
        ' Level 0 gets this scale denominator for a single 1x1 tile matrix. Each further level
        ' halves it.
        Dim nStart As Double = nMeter / 0.07168

        ' Counts how many halvings stay at 300 or above. Example: a metric edge of 1252344.0 gives
        ' 1252344/0.07168 ≈ 17471317. Halving reaches 266.6 at the 16th step, so nStufen is 16.
        ' The EPSG 3857 edge of 40075016.69 gives about 559082264 and nStufen 21.
        Dim nStufen As Integer = 1
        Dim nWert As Double = nStart
        For nRunde As Integer = 1 To 100
            nWert = nWert / 2.0
            If nWert < 300.0 Then Exit For
            nStufen = nStufen + 1
        Next

        ' VB array bounds are inclusive, so these arrays hold nStufen+1 entries, for levels 0
        ' through nStufen.
        Dim nZahlen(nStufen) As Double
        Dim nRastern(nStufen) As KachelGroesse
        nZahlen(0) = nStart
        nRastern(0) = New KachelGroesse(1, 1)
        For nStufe As Integer = 1 To nStufen
            nZahlen(nStufe) = nZahlen(nStufe - 1) / 2.0
            nRastern(nStufe) = New KachelGroesse(nRastern(nStufe - 1).Breite * 2, nRastern(nStufe - 1).Hoehe * 2)
        Next

        ' The box is copied so that converting it back to 4326 does not change the caller's
        ' projected values. The result is passed as west, north, east, south.
        Dim nLinks As Double = xMin
        Dim nUnten As Double = yMin
        Dim nRechts As Double = xMax
        Dim nOben As Double = yMax
        oProj.ProjectPoint(nLinks, nUnten, Epsg, 4326)
        oProj.ProjectPoint(nRechts, nOben, Epsg, 4326)
        Dim nAusdehnung As RechteckLatLng = RechteckLatLng.AusKanten(nLinks, nOben, nRechts, nUnten)

        Dim nProjektion As WmtsProjektion
        Try
            ' The tile edge is fixed at 256. A Proj4Ausnahme becomes a reason instead of an
            ' exception.
            nProjektion = WmtsProjektion.AusProj4(nProj4, nUrsprungX, nUrsprungY, nZahlen, nRastern, nAusdehnung, 256)
        Catch ex As Proj4Ausnahme
            Grund = "Das Bezugssystem EPSG " & Epsg & " lässt sich nicht als Kachelraster führen: " & ex.Message
            Return Nothing
        End Try

        Dim nDienst As New WmsKachelProvider(Kennung, Name, nProjektion)
        ' The zoom range spans exactly the generated levels. In the 3857 example that is 0 through
        ' 21.
        nDienst.SetzeZoomstufen(0, nStufen)
        Return nDienst
    End Function


    ''' <summary>
    ''' Reads access data from a tile row. A missing ID_AuthType column or a type of 0 means no
    ''' access data, and Nothing is returned. Username and Password are optional columns that
    ''' default to "".
    ''' </summary>
    Private Shared Function ZugangAusZeile(oRow As DataRow, Schluessel As String) As Zugangsdaten
        If Not oRow.Table.Columns.Contains("ID_AuthType") Then Return Nothing

        Dim nArt As Integer = CInt(clsGlobalFunctions.NZ(oRow("ID_AuthType"), 0))
        If nArt = 0 Then Return Nothing

        Dim nBenutzer As String = ""
        Dim nGeheim As String = ""
        If oRow.Table.Columns.Contains("Username") Then nBenutzer = clsGlobalFunctions.NZ(oRow("Username"), "").ToString()
        If oRow.Table.Columns.Contains("Password") Then nGeheim = clsGlobalFunctions.NZ(oRow("Password"), "").ToString()

        ' The tile URL pattern is the key for FuerKacheldienst. The password passes through
        ' Kennwort first.
        Return clsWebTileZugang.FuerKacheldienst(nArt, Schluessel, nBenutzer, Kennwort(nGeheim))
    End Function

    ''' <summary>
    ''' Same column rules as ZugangAusZeile, but builds WMS access data keyed by the service's base
    ''' URL.
    ''' </summary>
    Private Shared Function ZugangAusWmsZeile(oRow As DataRow, Grundanschrift As String) As Zugangsdaten
        If Not oRow.Table.Columns.Contains("ID_AuthType") Then Return Nothing

        Dim nArt As Integer = CInt(clsGlobalFunctions.NZ(oRow("ID_AuthType"), 0))
        If nArt = 0 Then Return Nothing

        Dim nBenutzer As String = ""
        Dim nGeheim As String = ""
        If oRow.Table.Columns.Contains("Username") Then nBenutzer = clsGlobalFunctions.NZ(oRow("Username"), "").ToString()
        If oRow.Table.Columns.Contains("Password") Then nGeheim = clsGlobalFunctions.NZ(oRow("Password"), "").ToString()

        Return clsWebTileZugang.FuerWmsDienst(nArt, Grundanschrift, nBenutzer, Kennwort(nGeheim))
    End Function

    ''' <summary>
    ''' The file variant: a missing or non-numeric ID_AuthType element, or a value of 0, means no
    ''' access data.
    ''' </summary>
    Private Shared Function ZugangAusDatei(oWurzel As Xml.XmlNode, Schluessel As String) As Zugangsdaten
        If Not BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.GetXMLChildValue(oWurzel, "ID_AuthType")) Then Return Nothing

        Dim nArt As Integer = CInt(clsGlobalFunctions.GetXMLChildValue(oWurzel, "ID_AuthType"))
        If nArt = 0 Then Return Nothing

        Return clsWebTileZugang.FuerKacheldienst(nArt, Schluessel,
                                                 clsGlobalFunctions.GetXMLChildValue(oWurzel, "Username"),
                                                 Kennwort(clsGlobalFunctions.GetXMLChildValue(oWurzel, "Password")))
    End Function

    ''' <summary>
    ''' Trims the stored text and decrypts it with clsGlobalFunctions.Decrypt. Blank input and any
    ''' exception from decryption both give "", so a bad value leaves the provider with an empty
    ''' password instead of stopping the load.
    ''' </summary>
    Private Shared Function Kennwort(Verschluesselt As String) As String
        If Verschluesselt Is Nothing OrElse Verschluesselt.Trim() = "" Then Return ""

        Try
            Return clsGlobalFunctions.Decrypt(Verschluesselt.Trim())
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Replaces every "#APPTYPE#" with the decimal AppType. Example: "…/#APPTYPE#/{z}" with AppType
    ''' 5 becomes "…/5/{z}". A blank or Nothing pattern gives "", which makes type-2 providers
    ''' reject.
    ''' </summary>
    Private Shared Function Platzhalter(Muster As String, AppType As Integer) As String
        If Muster Is Nothing OrElse Muster.Trim() = "" Then Return ""
        If Not Muster.Contains("#APPTYPE#") Then Return Muster

        Return Muster.Replace("#APPTYPE#", AppType.ToString())
    End Function

    ''' <summary>
    ''' Splits a "|"-separated list and converts each part with CDbl_DE. Example: "500000|250000"
    ''' gives {500000, 250000}. Blank input gives Nothing, which makes callers reject the service.
    ''' </summary>
    Private Shared Function ZahlenListe(Angabe As String) As Double()
        If Angabe Is Nothing OrElse Angabe.Trim() = "" Then Return Nothing

        Dim nTeile() As String = Angabe.Split("|"c)
        Dim nErgebnis(nTeile.Length - 1) As Double
        For i As Integer = 0 To nTeile.Length - 1
            nErgebnis(i) = BaseClasses.clsGlobalFunctions.CDbl_DE(nTeile(i))
        Next

        Return nErgebnis
    End Function

    ''' <summary>
    ''' Parses "width,height" pairs separated by "|". Example: "1,1|2,2" gives two sizes. A single
    ''' pair without a comma or with a non-integer part makes the whole list Nothing, rather than
    ''' leaving a gap.
    ''' </summary>
    Private Shared Function Rasterliste(Angabe As String) As KachelGroesse()
        If Angabe Is Nothing OrElse Angabe.Trim() = "" Then Return Nothing

        Dim nTeile() As String = Angabe.Split("|"c)
        Dim nErgebnis(nTeile.Length - 1) As KachelGroesse
        For i As Integer = 0 To nTeile.Length - 1
            Dim nPaar() As String = nTeile(i).Split(","c)
            If nPaar.Length < 2 Then Return Nothing

            Dim nBreite As Long
            If Not Long.TryParse(nPaar(0).Trim(), nBreite) Then Return Nothing
            Dim nHoehe As Long
            If Not Long.TryParse(nPaar(1).Trim(), nHoehe) Then Return Nothing

            nErgebnis(i) = New KachelGroesse(nBreite, nHoehe)
        Next

        Return nErgebnis
    End Function

    ''' <summary>
    ''' Uses the first number of TileSize, so "512,512" gives 512. A missing column, a blank value,
    ''' a non-integer or a value of zero or less all give 256.
    ''' </summary>
    Private Shared Function Kachelkante(oRow As DataRow) As Integer
        If Not oRow.Table.Columns.Contains("TileSize") Then Return 256

        Dim nAngabe As String = clsGlobalFunctions.NZ(oRow("TileSize"), "").ToString()
        If nAngabe.Trim() = "" Then Return 256

        Dim nTeile() As String = nAngabe.Split(","c)
        Dim nKante As Integer
        If Not Integer.TryParse(nTeile(0).Trim(), nKante) Then Return 256
        If Not (nKante > 0) Then Return 256

        Return nKante
    End Function

    ''' <summary>
    ''' Delegates to clsCoordinateSystems. Callers treat results of 0 or less as "no code".
    ''' </summary>
    Private Shared Function EpsgAusProj4(Proj4 As String) As Integer
        Dim oEPSG As New clsCoordinateSystems
        Return oEPSG.GetEPSGFromProj4String(Proj4)
    End Function

    ''' <summary>
    ''' Removes the exact, case-sensitive prefix "EPSG:" and parses the rest. Example: "EPSG:25832"
    ''' gives 25832, while "epsg:25832" fails to parse and gives 0. A Nothing argument is not
    ''' checked.
    ''' </summary>
    Private Shared Function EpsgAusText(Angabe As String) As Integer
        Dim nText As String = Angabe.Replace("EPSG:", "").Trim()
        Dim nZahl As Integer
        If Not Integer.TryParse(nText, nZahl) Then Return 0

        Return nZahl
    End Function

    ''' <summary>
    ''' Loads the file as XML and returns its root element only if the trimmed root name equals
    ''' Name, ignoring case. Any load or parse exception returns Nothing, so a broken file is simply
    ''' skipped.
    ''' </summary>
    Private Shared Function Wurzel(Pfad As String, Name As String) As Xml.XmlNode
        Try
            Dim oDokument As New Xml.XmlDocument
            oDokument.Load(Pfad)
            Dim nKnoten As Xml.XmlNode = oDokument.DocumentElement
            If nKnoten Is Nothing Then Return Nothing
            If nKnoten.Name.Trim().ToLower() <> Name.ToLower() Then Return Nothing

            Return nKnoten
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns Ersatz when the child element's value fails IsNumber. That is how MinZoom and
    ''' MaxZoom default to 0 and 18.
    ''' </summary>
    Private Shared Function Zahl(oWurzel As Xml.XmlNode, Name As String, Ersatz As Integer) As Integer
        If Not BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.GetXMLChildValue(oWurzel, Name)) Then Return Ersatz

        Return CInt(clsGlobalFunctions.GetXMLChildValue(oWurzel, Name))
    End Function

    ''' <summary>
    ''' Returns 0.0 for a missing or non-numeric element and converts the rest with CDbl_DE. Missing
    ''' bounds or origin values therefore become zero instead of causing a rejection.
    ''' </summary>
    Private Shared Function Kommazahl(oWurzel As Xml.XmlNode, Name As String) As Double
        If Not BaseClasses.clsGlobalFunctions.IsNumber(clsGlobalFunctions.GetXMLChildValue(oWurzel, Name)) Then Return 0.0

        Return BaseClasses.clsGlobalFunctions.CDbl_DE(clsGlobalFunctions.GetXMLChildValue(oWurzel, Name))
    End Function

End Class
