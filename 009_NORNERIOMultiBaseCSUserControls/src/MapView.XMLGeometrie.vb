' Adds content to the map in three ways: observation points labelled with species names, one WKT
' geometry typed into a dialog, and GPX, KML or KMZ files. File import runs in two steps.
' Add_XMLGeometrie reads a file, splits it into parts by folder and geometry class, and queues
' each part under a "path|part" key in _Layer_XMLGeometrien. It also reserves a layer key for each
' part in _Datei_Zielschluessel and caches the parsed document in _XML_Vorgelesen.
' Add_XMLGeometrie_Objects later takes up those keys, builds an attribute table per part, draws
' the objects, labels the layer and records its source, then drops cached documents no queued key
' still uses.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Extensions
Imports System.Globalization
Imports System.IO
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.MultiBaseCS.BaseClasses.clsNetObjects
Imports NORNERIO.MultiBaseCS.BaseClasses.BunteDBApp
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.RessourcenFiles.clsIcons
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NetTopologySuite.IO
Imports NORNERIO.Standard.WebTile
Imports DevExpress.XtraBars.Docking
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication

Partial Public Class MapView
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Adds each observation as a point on layer LayerKey and returns False if the import was
    ''' cancelled or any Add_Beobachtung call failed. nArt receives the species ID when every
    ''' observation has the same one, otherwise 0; an empty list also gives 0.
    ''' </summary>
    Public Function Add_Beobachtungen(ByVal LayerKey As String, ByVal oData As List(Of clsBeobachtungData), Optional ByRef nArt As Integer = 0) As Boolean

        'Enthält die Liste nur Beobachtungen von einer einzigen Art, wird die Art zurückgegeben,
        'ansonsten 0 

        Dim IsOK As Boolean = True
        Dim AlleArten As Boolean = True
        Dim OldID_Art As Integer = 0
        Dim ID_Art As Integer = 0
        Dim x As Integer = 0
        Dim ArtName As String = ""
        Dim RefreshNecessary As Boolean

        ' Reset here because the loop checks this flag, so a cancellation left over from an
        ' earlier import would otherwise stop this one at the first item.
        CancelImport = False

        RaiseEvent StartProgress(0, oData.Count, "Übertrage Beobachtungen... Bitte warten...", True)

        ' Runs before the loop, which reads _App.NetObjects.ArtData.ArtData(ID_Art) for every
        ' observation.
        LadeArtenVorab(oData)

        ' True only when the layer did not exist yet. After a cancelled run this decides whether
        ' the layer was created by this import and may be removed, leaving a layer that existed
        ' before untouched.
        RefreshNecessary = Not EbeneVorhanden(LayerKey)

        ' Batches all point additions; the Finally block ends the update even if an addition
        ' throws.
        MapViewer.BeginUpdate()
        Try

            For Each oBeobachtungData As clsBeobachtungData In oData

                ' The first item sets OldID_Art, and the first differing ID sets it to 0 and stops
                ' the comparison. Example: IDs 5, 5, 7 give nArt 0; IDs 5, 5 give nArt 5.
                If AlleArten Then

                    If x = 0 Then
                        OldID_Art = oBeobachtungData.ID_Art
                    Else
                        ID_Art = oBeobachtungData.ID_Art
                        If ID_Art <> OldID_Art Then
                            OldID_Art = 0
                            AlleArten = False
                        End If
                    End If

                End If

                ' x only marks whether the current item is the first one.
                x += 1

                ' The species check above has already run for the item at which the loop stops.
                If CancelImport Then
                    IsOK = False
                    Exit For
                End If

                RaiseEvent ProgressStep()

                ' If the display mode matches no case, ArtName keeps the name from the previous
                ' observation, or "" for the first.
                Select Case _App.Optionen.Options.ArtDisplayModus
                    Case clsEnums.eArtDisplayModus.Art_BirdBase
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_BirdBase

                    Case clsEnums.eArtDisplayModus.Art_Deutsch
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_Deutsch

                    Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_Wissenschaftlich

                    Case clsEnums.eArtDisplayModus.Art_German
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_German

                    Case clsEnums.eArtDisplayModus.Art_Subgenus
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_Subgenus

                    Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_Subgenus_Autor

                    Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
                        ArtName = _App.NetObjects.ArtData.ArtData(oBeobachtungData.ID_Art).Art_Wissenschaftlich_Autor

                End Select

                ' AndAlso stops adding points after the first failed Add_Beobachtung, while the
                ' loop still runs and raises progress steps. A label reads like "123: Amsel" for
                ' ID_Daten 123.
                IsOK = IsOK AndAlso Add_Beobachtung(LayerKey, oBeobachtungData.GUID_Daten, oBeobachtungData.xWGS84, oBeobachtungData.yWGS84, oBeobachtungData.ID_Daten & ": " & ArtName)

            Next

            ' Uses the trimmed, lower-cased key, which is the form EbeneVorhanden looks layers up
            ' by.
            If CancelImport AndAlso RefreshNecessary Then
                'Den Import abgebrochen und vorher Nichts vorhanden gewesen
                'Layer wieder löschen
                MapViewer.RemoveOverlay(LayerKey.Trim.ToLower)
            Else
                ' Turns hit testing on for the whole layer, which also covers points appended to a
                ' layer that already existed.
                If EbeneVorhanden(LayerKey) Then
                    'Neuenfalls HitTests sicherstellen für Fundpunkte, die auf schon vorhandene Layer
                    'eingesetzt worden sind:
                    MapViewer.Overlay(LayerKey).IsHitTestEnabled = True
                End If
            End If

        Finally
            ' The map is not redrawn here; redrawing is left to the caller.
            MapViewer.EndUpdate(False) 'Kein Refresh...
        End Try

        ' The source is recorded only if the layer still exists, so nothing is recorded for a
        ' layer removed after a cancelled first import.
        If EbeneVorhanden(LayerKey) Then
            Quelle_Merken(LayerKey, eKartenQuelle.Beobachtungen, "", "", Nothing)
        End If

        nArt = OldID_Art

        Return IsOK

    End Function

    ''' <summary>
    ''' Asks for WKT text in WGS84, parses it and draws it on the shared layer "#WKTItems#" with
    ''' SRID 4326. Returns False on dialog cancel, blank input or a parse failure (after a warning),
    ''' and otherwise returns the result of RefreshMap.
    ''' </summary>
    Public Function Add_WKT() As Boolean

        Dim WKT_Eingabe As String = ""
        Dim oGeometrie As NetTopologySuite.Geometries.Geometry

        Using frmInput As New frmInputExt(Application.Version.AppTitle, "Geometrie hinzufügen (WKT)", "")
            With frmInput
                .Height = 300
                .IsShowCaption = False
                .IsShowHeader = True
                .IsMultiLine = True
                .HeaderText = "Geometrie hinzufügen (WKT, WGS84)"
            End With
            If Not frmInput.ShowDialog(Me) = DialogResult.OK Then
                Return False
            Else
                ' Trimmed so that input consisting only of whitespace is rejected by the blank
                ' check below.
                WKT_Eingabe = frmInput.Value.Trim
            End If
        End Using

        If WKT_Eingabe = "" Then
            Return False
        End If

        oGeometrie = _App.NetObjects.GISFunctions.WKTToGeometry(WKT_Eingabe)
        If oGeometrie Is Nothing Then
            ZeigeMeldung(Me, "Geometrie nicht hinzugefügt",
                         "Die Geometrie konnte nicht hinzugefügt werden. Bitte prüfen Sie den WKT-Text.",
                         _App.Version.AppTitle, MessageBoxButtons.OK,
                         MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        Else
            ' All WKT geometries go onto one layer. Caption, icon and disabled hit testing are
            ' applied again after each addition.
            Add_Geometry("#WKTItems#", oGeometrie, 4326, "WKT-Geometrien", "")
            MapViewer.Overlay("#WKTItems#").Caption = "WKT-Geometrien"
            MapViewer.Overlay("#WKTItems#").IsHitTestEnabled = False
            MapViewer.Overlay("#WKTItems#").Icon = eIcons16.PinMap16
            MapViewer.Overlay("#WKTItems#").IconSize = eFundpunkteSize.Size_10
            Return RefreshMap(True, False, False)
        End If

    End Function

    ''' <summary>
    ''' Compares the lower-cased extension with _Geodaten_Endungen, so "Track.GPX" is checked as
    ''' ".gpx". A null or blank path gives False.
    ''' </summary>
    Private Shared Function IstGeodatei(ByVal Datei As String) As Boolean

        If String.IsNullOrWhiteSpace(Datei) Then Return False

        Return Array.IndexOf(_Geodaten_Endungen, Path.GetExtension(Datei).Trim.ToLower) >= 0

    End Function

    ''' <summary>
    ''' Sends a file to its reader by extension, in any letter case. GPX, KML and KMZ files are only
    ''' queued with an empty part filter, meaning all parts; unknown extensions return False.
    ''' </summary>
    Private Function Add_Geodatei(ByVal Datei As String) As Boolean

        Dim Extension As String

        Extension = Path.GetExtension(Datei).Trim.ToLower

        Select Case Extension
            Case ".shp"
                Return Add_ShapeFile(Datei)
            Case ".gpkg"
                Return Add_GeoPackage(Datei)
            Case ".gpx", ".kml", ".kmz"
                Return Add_XMLGeometrie(Datei, "")
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' A layer counts as present when the overlay found under the trimmed, lower-cased key has a
    ''' non-blank LayerKey.
    ''' </summary>
    Private Function EbeneVorhanden(ByVal LayerKey As String) As Boolean

        Return Not MapViewer.Overlay(LayerKey.Trim.ToLower).LayerKey.Trim = ""

    End Function

    ''' <summary>
    ''' True when any recorded source has the same path and the same part, both trimmed and compared
    ''' without case. A null file or FeatureSet counts as "", so Teil "" matches sources recorded
    ''' without a part.
    ''' </summary>
    Private Function DateiGeladen(ByVal Pfad As String, Optional ByVal Teil As String = "") As Boolean

        For Each KartenQuelle As clsKartenQuelle In _Layer_Quelle.Values
            If Not (If(KartenQuelle.Datei, "").Trim).Equals((Pfad.Trim), StringComparison.OrdinalIgnoreCase) Then Continue For

            If (If(KartenQuelle.FeatureSet, "").Trim).Equals((Teil.Trim), StringComparison.OrdinalIgnoreCase) Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns the layer key reserved for a queued key. Without a reservation, it takes the
    ''' lower-cased suggestion and appends " (2)", " (3)" and so on until no layer and no other
    ''' reservation uses it, then stores the result. Example: if "track.gpx|punkte" is already a
    ''' layer, the key becomes "track.gpx|punkte (2)".
    ''' </summary>
    Private Function Dateischluessel_Festlegen(ByVal Merkschluessel As String, ByVal Vorschlag As String) As String

        Dim Akt_Key As String
        Dim Basis_Key As String
        Dim Ziel_Key As String
        Dim i As Integer

        Akt_Key = Merkschluessel.Trim.ToLower

        ' A repeat call for the same queued key returns the stored reservation without checking it
        ' again.
        If _Datei_Zielschluessel.TryGetValue(Akt_Key, Ziel_Key) Then
            Return Ziel_Key
        Else
            Basis_Key = Vorschlag.Trim.ToLower
            i = 2
            Ziel_Key = Basis_Key
            Do Until Not EbeneVorhanden(Ziel_Key) AndAlso
                Not _Datei_Zielschluessel.ContainsValue(Ziel_Key)
                Ziel_Key = Basis_Key & " (" & i & ")"
                i += 1
            Loop
            _Datei_Zielschluessel(Akt_Key) = Ziel_Key
            Return Ziel_Key
        End If

    End Function

    ''' <summary>
    ''' Hands out a reservation only once, removing it as it is returned. Without a reservation it
    ''' falls back to the lower-cased suggestion, with no uniqueness search.
    ''' </summary>
    Private Function Dateischluessel_Entnehmen(ByVal Merkschluessel As String, ByVal Vorschlag As String) As String

        Dim Akt_Key As String
        Dim Ziel_Key As String

        Akt_Key = Merkschluessel.Trim.ToLower
        If _Datei_Zielschluessel.TryGetValue(Akt_Key, Ziel_Key) Then
            _Datei_Zielschluessel.Remove(Akt_Key)
            Return Ziel_Key
        Else
            Return Vorschlag.Trim.ToLower
        End If

    End Function

    ''' <summary>
    ''' Keeps the caption when the layer received its suggested key, compared without case.
    ''' Otherwise it appends the file's parent folder name. Example: "track.gpx - Punkte" from
    ''' "D:\Touren\Harz\track.gpx" on key "track.gpx|punkte (2)" becomes "track.gpx - Punkte
    ''' (Harz)".
    ''' </summary>
    Private Shared Function Dateibeschriftung(ByVal Beschriftung As String,
                                              ByVal LayerKey As String,
                                              ByVal Vorschlag As String,
                                              ByVal Pfad As String) As String

        If (LayerKey.Trim).Equals((Vorschlag.Trim), StringComparison.OrdinalIgnoreCase) Then
            Return Beschriftung
        Else
            Return Beschriftung & " (" & Path.GetFileName(Path.GetDirectoryName(Pfad)) & ")"
        End If

    End Function

    Private Sub Meldung_BereitsAufKarte(ByVal Datei As String)

        ZeigeMeldung(Me, "Datei bereits auf der Karte", "Die Datei " & Path.GetFileName(Datei) & " liegt bereits auf der Karte.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub

    ''' <summary>
    ''' Point and MultiPoint map to "Punkte", Polygon and MultiPolygon to "Flächen", and every other
    ''' type, including line strings and collections, to "Linien". These words become part of part
    ''' keys and captions.
    ''' </summary>
    Private Shared Function XML_Klasse(ByVal Geometrie As NetTopologySuite.Geometries.Geometry) As String

        Dim Klasse As String

        If TypeOf Geometrie Is NetTopologySuite.Geometries.Point OrElse TypeOf Geometrie Is NetTopologySuite.Geometries.MultiPoint Then
            Klasse = "Punkte"
        ElseIf TypeOf Geometrie Is NetTopologySuite.Geometries.Polygon OrElse TypeOf Geometrie Is NetTopologySuite.Geometries.MultiPolygon Then
            Klasse = "Flächen"
        Else
            Klasse = "Linien"
        End If

        Return Klasse

    End Function

    ''' <summary>
    ''' Groups the document's objects into parts. The key is the lower-cased folder name, a blank
    ''' folder becomes "Objekte", and the first spelling seen is kept as the display name. A folder
    ''' holding more than one geometry class is split. Example: folder "Tour" with points and lines
    ''' gives keys "tour|punkte" and "tour|linien", captioned "Tour (Punkte)" and "Tour (Linien)".
    ''' </summary>
    Private Shared Function XML_Teile(ByVal oXML As clsXMLGeometry) As Dictionary(Of String, clsXMLTeil)

        Dim Result As New Dictionary(Of String, clsXMLTeil)
        Dim ObjListe As New Dictionary(Of String, List(Of clsXMLGeometryItem))
        Dim TeileListe As New Dictionary(Of String, String)
        Dim Ordner As String

        'Filtert aus den Geodatensätzen die Teile heraus, die im Feld "Folder" übereinstimmen

        For Each oItem As clsXMLGeometryItem In oXML.Objekte
            ' Null items, items without geometry and empty geometries are left out, so a file with
            ' only these yields no parts.
            If oItem Is Nothing OrElse
                oItem.Geometry Is Nothing OrElse
                oItem.Geometry.IsEmpty Then
                Continue For
            End If

            Ordner = (If(oItem.Folder, "").Trim)
            If Ordner = "" Then
                Ordner = "Objekte"
            End If

            If Not ObjListe.ContainsKey(Ordner.ToLower) Then
                ObjListe.Add(Ordner.ToLower, New List(Of clsXMLGeometryItem))
                TeileListe.Add(Ordner.ToLower, Ordner)
            End If
            ObjListe(Ordner.ToLower).Add(oItem)

        Next

        Dim IstMischOrdner As Boolean
        Dim Klasse As String

        'Komplett übereinstimmende Ordner mit identischem Datentyp
        'werden gemeinsam abgehandt, wenn sie denselben Geometrie-Typ haben.
        For Each Ordnername As String In ObjListe.Keys

            ' Decided per folder, so splitting one folder never changes the key of another.
            IstMischOrdner = ObjListe(Ordnername).Select(Function(o) XML_Klasse(o.Geometry)).Distinct.Count > 1

            For Each Objekt As clsXMLGeometryItem In ObjListe(Ordnername)
                Klasse = XML_Klasse(Objekt.Geometry)
                Ordner = If(IstMischOrdner, Ordnername & "|" & Klasse.ToLower, Ordnername)
                If Not Result.ContainsKey(Ordner) Then
                    Result.Add(Ordner, New clsXMLTeil With {.Bezeichnung = If(IstMischOrdner, TeileListe(Ordnername) & " (" & Klasse & ")", TeileListe(Ordnername))})
                End If
                Result(Ordner).Objekte.Add(Objekt)
            Next

        Next

        Return Result

    End Function

    ''' <summary>
    ''' Builds one row per object, in object order, with a "Name" column plus one column per
    ''' attribute key other than "name". Each column's type is inferred from all non-empty values.
    ''' It starts as Long and widens to Double when a value parses only as a float. It becomes Text
    ''' for any other value or for a leading zero followed by a digit. Example: "3", "4.5", "x" end
    ''' as Text. Invariant culture means "4,5" counts as text.
    ''' </summary>
    Private Shared Function XML_Sachdaten(ByVal Teil As clsXMLTeil) As DataTable

        Dim Result As New DataTable("Geodaten")
        Dim Spaltennamen As New List(Of String)
        Dim Spaltentypen As New Dictionary(Of String, eXMLSpaltentyp)(StringComparer.OrdinalIgnoreCase)
        Dim Spalten As New Dictionary(Of String, DataColumn)(StringComparer.OrdinalIgnoreCase)
        Dim eCulture As CultureInfo = CultureInfo.InvariantCulture

        'Sachdaten des XML-Dokuments auslesen 
        Dim lWert As Long
        Dim nWert As Double

        For Each oItem As clsXMLGeometryItem In Teil.Objekte

            For Each Attribut As KeyValuePair(Of String, String) In oItem.Attribute

                ' Skipped because the Name column is filled from the object's Name property
                ' instead.
                If (Attribut.Key).Equals("name", StringComparison.OrdinalIgnoreCase) Then Continue For

                If Not Spaltentypen.ContainsKey(Attribut.Key) Then
                    Spaltentypen.Add(Attribut.Key, eXMLSpaltentyp.Ganzzahl)
                    Spaltennamen.Add(Attribut.Key)
                End If

                ' Empty values never change a type, so a column with only empty values stays Long
                ' with null cells. Once a column is Text it stays Text.
                If Attribut.Value = "" OrElse Spaltentypen(Attribut.Key) = eXMLSpaltentyp.Text Then
                    Continue For

                ElseIf Attribut.Value.Length > 1 AndAlso
                    Attribut.Value(0) = "0"c AndAlso
                    Char.IsDigit(Attribut.Value(1)) Then
                    'Texte mit führenden Nullen (gleich welche Art sie sind SOFORT als Text anzeigen)
                    Spaltentypen(Attribut.Key) = eXMLSpaltentyp.Text

                ElseIf Spaltentypen(Attribut.Key) = eXMLSpaltentyp.Ganzzahl AndAlso
                    Long.TryParse(Attribut.Value, NumberStyles.Integer, eCulture, lWert) Then
                    'Bleibt immer noch Ganzzahl

                ElseIf Double.TryParse(Attribut.Value, NumberStyles.Float, eCulture, nWert) Then
                    'Als Fliesskommazahl setzen
                    Spaltentypen(Attribut.Key) = eXMLSpaltentyp.Zahl

                Else
                    'Ansonsten einen Text setzen (auch bei Booleans)
                    Spaltentypen(Attribut.Key) = eXMLSpaltentyp.Text
                End If

            Next

        Next

        'ShapeFiles können nur Spaltennamen bis zu 10 Zeichen darstellen
        'Die XML-Formate sind zwar beliebig lang, aber kürzere Bezeichner sind halt hübscher zu lesen

        Result.Columns.Add("Name", GetType(String))

        Dim Spaltenname As String
        Dim SpaltenKopf As String
        Dim KopfBasis As String
        Dim x As Integer

        ' Headers come from _GPX_Spaltennamen where mapped. A clashing header gets " (2)", " (3)"
        ' and so on, for example when two keys map to the same header.
        For Each Spaltenname In Spaltennamen
            SpaltenKopf = Spaltenname
            If _GPX_Spaltennamen.ContainsKey(Spaltenname) Then
                SpaltenKopf = _GPX_Spaltennamen(Spaltenname)
            End If

            KopfBasis = SpaltenKopf
            x = 2
            Do Until Not Result.Columns.Contains(SpaltenKopf)
                SpaltenKopf = KopfBasis & " (" & x & ")"
                x += 1
            Loop

            Select Case Spaltentypen(Spaltenname)
                Case eXMLSpaltentyp.Ganzzahl
                    Spalten.Add(Spaltenname, Result.Columns.Add(SpaltenKopf, GetType(Long)))
                Case eXMLSpaltentyp.Zahl
                    Spalten.Add(Spaltenname, Result.Columns.Add(SpaltenKopf, GetType(Double)))
                Case Else
                    Spalten.Add(Spaltenname, Result.Columns.Add(SpaltenKopf, GetType(String)))
            End Select

        Next

        'Höhen-Informationen:
        Dim IstElevationsColumn As Boolean = If(Not Result.Columns.Contains("Höhe"),
                                                Teil.Objekte.Any(Function(o) o.Elevation <> 0), False)
        ' Added only if no attribute column already took the header "Höhe" and at least one object
        ' has a non-zero elevation; other objects then get 0.
        If IstElevationsColumn Then Result.Columns.Add("Höhe", GetType(Integer))

        ' Suspends notifications and constraint checks while the rows are added in bulk.
        Result.BeginLoadData()

        ' Rows follow the order of Teil.Objekte, so row i belongs to object i when
        ' Add_XMLGeometrie_Objects pairs them by index.
        For Each oItem As clsXMLGeometryItem In Teil.Objekte

            Dim oRow As DataRow

            oRow = Result.NewRow
            oRow("Name") = (If(oItem.Name, "")).Trim

            For Each AttributteItem As KeyValuePair(Of String, String) In oItem.Attribute

                Dim oColumn As DataColumn = Nothing

                If Not Spalten.TryGetValue(AttributteItem.Key, oColumn) Then Continue For

                If AttributteItem.Value = "" Then Continue For

                If oColumn.DataType Is GetType(Long) Then
                    ' Parse cannot fail here: every non-empty value in a Long column passed
                    ' Long.TryParse, and every one in a Double column passed Long or Double
                    ' TryParse, with the same culture.
                    oRow(oColumn) = Long.Parse(AttributteItem.Value, NumberStyles.Integer, eCulture)
                ElseIf oColumn.DataType Is GetType(Double) Then
                    oRow(oColumn) = Double.Parse(AttributteItem.Value, NumberStyles.Float, eCulture)
                Else
                    oRow(oColumn) = AttributteItem.Value
                End If

            Next

            If IstElevationsColumn Then
                oRow("Höhe") = oItem.Elevation
            End If

            Result.Rows.Add(oRow)

        Next

        Result.EndLoadData()

        Return Result

    End Function

    ''' <summary>
    ''' Shows the wait cursor and raises StartWait and EndWait around LoadFile. The Finally block
    ''' restores the cursor if loading throws, and the exception still reaches the caller.
    ''' </summary>
    Private Function XML_Lesen(ByVal FileName As String) As clsXMLGeometry

        Dim Result As New clsXMLGeometry
        Dim AktMauszeiger As Cursor

        AktMauszeiger = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Try
            RaiseEvent StartWait("Lese " & Path.GetFileName(FileName) & "... Bitte warten...")
            Result.LoadFile(FileName)
        Finally
            RaiseEvent EndWait()
            Cursor.Current = AktMauszeiger
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' First step of a file import: it queues parts without drawing anything. Teil limits the
    ''' import to one part key, matched without case; a name that matches no part returns False
    ''' silently. Returns True if at least one part was queued.
    ''' </summary>
    Public Function Add_XMLGeometrie(ByVal FileName As String, Optional ByVal Teil As String = "") As Boolean

        Dim Dokument As clsXMLGeometry = Nothing
        Dim Liste As Dictionary(Of String, clsXMLTeil)
        Dim DateiKey As String
        Dim Dateiname As String
        Dim Hinzugefügt As Boolean = False
        Dim Vorhanden As Boolean = False

        If Not File.Exists(FileName) Then
            Return False
        End If

        ' The trimmed path, with its letter case kept, is the key for both the queue and the
        ' document cache.
        DateiKey = FileName.Trim
        Dateiname = Path.GetFileName(FileName.Trim)

        ' Reuses a document still cached from an earlier call whose parts are queued but not yet
        ' drawn.
        If Not _XML_Vorgelesen.TryGetValue(DateiKey, Dokument) Then
            Dokument = XML_Lesen(FileName)
        End If

        Liste = XML_Teile(Dokument)

        If Liste.Count = 0 Then
            ZeigeMeldung(Me, "Keine lesbaren Geometrien", "Die Datei " & Dateiname & " enthält keine lesbaren Geometrien.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If

        For Each sTeil As String In Liste.Keys
            If Teil.Trim <> "" AndAlso sTeil <> Teil.Trim.ToLower Then
                Continue For
            End If

            ' Skips parts already queued, so two calls before drawing do not register a part
            ' twice.
            If _Layer_XMLGeometrien.ContainsKey(
                    DateiKey & "|" & sTeil) Then
                Continue For
            End If

            ' Parts already on the map are only counted, so the notice below appears only when
            ' nothing new was queued.
            If DateiGeladen(FileName, sTeil) Then
                Vorhanden = True
            Else
                _Layer_XMLGeometrien.Add(DateiKey & "|" & sTeil, Dateiname & " - " & Liste(sTeil).Bezeichnung)
                ' The suggestion "file name|part" becomes the layer key. A mixed-folder part adds
                ' a second "|", as in "track.gpx|tour|punkte".
                Dateischluessel_Festlegen(DateiKey & "|" & sTeil, Dateiname & "|" & sTeil)
                Hinzugefügt = True
            End If

        Next

        If Hinzugefügt Then
            ' Cached only when something was queued, so drawing can use it without reading the
            ' file again.
            _XML_Vorgelesen(DateiKey) = Dokument
        ElseIf Vorhanden Then
            Meldung_BereitsAufKarte(FileName)
        End If

        Return Hinzugefügt

    End Function

#Region "Private Subs and Functions"

    'Noch nicht geladenes Geodaten-Objekt
    Private Function Add_XMLGeometrie_Objects(ByVal IsShowProgress As Boolean) As Boolean

        ' Second step of a file import: it draws every queued part whose file still exists.
        ' Returns False only when called after a cancellation, and True otherwise, including after
        ' cancelling during this run.
        Dim XML_Layer As New List(Of String)
        Dim akt_Dokument As clsXMLGeometry = Nothing
        Dim Dateiname As String
        Dim TeilSchluessel As String
        Dim VorlageLayerKey As String
        Dim ZielLayerKey As String
        Dim Bezeichnung As String
        Dim Aufzeichnung As clsXMLTeil
        Dim Sachdatentabelle As DataTable

        If CancelImport Then
            Return False
        End If

        ' Keys are gathered first because the drawing loop removes entries from the dictionary,
        ' which cannot happen while enumerating it. Keys whose file no longer exists stay queued.
        For Each Merkschluessel As String In _Layer_XMLGeometrien.Keys
            'Key Format: DateiName.trim|Folder.trim.tolower
            'Value: Bezeichnung der Datei im Layer

            If Merkschluessel.IndexOf("|"c) < 0 Then
                Continue For
            End If

            If Not File.Exists(Merkschluessel.Substring(0, Merkschluessel.IndexOf("|"c))) Then
                Continue For
            End If

            XML_Layer.Add(Merkschluessel)

        Next

        If XML_Layer.Count = 0 Then
            Return True
        End If

        MapViewer.BeginUpdate()
        Try
            For Each Geodaten_Item_Key As String In XML_Layer

                'Geodaten aus XML-Layer entnehmen
                Dateiname = Geodaten_Item_Key.Substring(0, Geodaten_Item_Key.IndexOf("|"c))
                ' Paths cannot contain "|", so the first "|" separates path and part. The part may
                ' still hold an inner "|" from a mixed folder.
                TeilSchluessel = Geodaten_Item_Key.Substring(Geodaten_Item_Key.IndexOf("|"c) + 1)
                Bezeichnung = _Layer_XMLGeometrien.Item(Geodaten_Item_Key)

                'Schlüssel für Quell- und Ziel-Layer festlegen
                VorlageLayerKey = Path.GetFileName(Dateiname) & "|" & TeilSchluessel
                ' Uses the key reserved in the first step and releases the reservation.
                ZielLayerKey = Dateischluessel_Entnehmen(Geodaten_Item_Key, VorlageLayerKey)

                'Der Merkschlüssel ist "erledigt" und wird entfernt
                Aufzeichnung = Nothing
                ' Removed before drawing, so a part that is skipped or fails is not tried again on
                ' the next call.
                _Layer_XMLGeometrien.Remove(Geodaten_Item_Key)

                'Quell-Strukturen abschließen:
                'Dokument auslesen
                'Teil-Aufzeichnung auslesen
                'Ausgelesene Objekte einfügen
                If Not _XML_Vorgelesen.TryGetValue(Dateiname, akt_Dokument) Then
                    akt_Dokument = XML_Lesen(Dateiname)
                    _XML_Vorgelesen(Dateiname) = akt_Dokument
                End If

                ' Parts are recomputed from the document; a part key no longer found, for example
                ' after the file changed, is skipped silently.
                If Not XML_Teile(akt_Dokument).TryGetValue(TeilSchluessel, Aufzeichnung) Then
                    Continue For
                End If

                Sachdatentabelle = XML_Sachdaten(Aufzeichnung)

                If IsShowProgress AndAlso Aufzeichnung.Objekte.Count > 0 Then
                    RaiseEvent StartProgress(0, Aufzeichnung.Objekte.Count, "Übertrage " & Bezeichnung & "... Bitte warten...", True)
                End If

                Dim oGeoItem As clsXMLGeometryItem
                Dim ObjektName As String

                ' The index selects both the object and its attribute row, which XML_Sachdaten
                ' built in the same order.
                For iGeoItem As Integer = 0 To Aufzeichnung.Objekte.Count - 1
                    If IsShowProgress Then
                        RaiseEvent ProgressStep()

                        ' Cancellation is only checked while progress is shown; without progress
                        ' each part is drawn to its end.
                        If CancelImport Then
                            Exit For
                        End If
                    End If

                    oGeoItem = Aufzeichnung.Objekte(iGeoItem)
                    ObjektName = (If(oGeoItem.Name, "")).Trim

                    ' Unnamed objects are numbered from 1; the third object becomes "Objekt 3".
                    If ObjektName = "" Then ObjektName = "Objekt " & iGeoItem + 1

                    Add_Geometry(ZielLayerKey, oGeoItem.Geometry, 4326, Sachdatentabelle.Rows.Item(iGeoItem), ObjektName)

                Next

                ' Removes the partly filled layer and skips the remaining parts; layers already
                ' finished stay on the map.
                If CancelImport Then
                    MapViewer.RemoveOverlay(ZielLayerKey)
                    Exit For
                End If

                ' Passes the lower-cased target key and the mixed-case suggestion;
                ' Dateibeschriftung compares them without case.
                Set_LayerDarstellung(ZielLayerKey, Dateibeschriftung(Bezeichnung, ZielLayerKey, VorlageLayerKey, Dateiname))
                ' Dateiname is the path from the key; the extension is lowered, so ".gpx" matches
                ' any spelling of it.
                Quelle_Merken(ZielLayerKey, If(Path.GetExtension(Dateiname).ToLower = ".gpx", eKartenQuelle.GPX, eKartenQuelle.KML), Dateiname, TeilSchluessel, Nothing)

            Next

        Finally
            ' The map is not redrawn here; redrawing is left to the caller.
            MapViewer.EndUpdate(False) 'Kein Refresh...
        End Try

        ' Removes every gathered key, including parts not reached yet, so a later call does not
        ' draw them.
        If CancelImport Then
            'Alle vorgemerkten Layerschlüssel entfernen
            For Each LayerKey As String In XML_Layer
                _Layer_XMLGeometrien.Remove(LayerKey)
            Next
        End If

        ' Iterates over a copy because entries are removed. A cached document is dropped once no
        ' queued key starts with its path and "|", compared without case.
        For Each VorgeleseneDatei As String In New List(Of String)(_XML_Vorgelesen.Keys)
            If Not _Layer_XMLGeometrien.Keys.Any(Function(k) k.StartsWith(VorgeleseneDatei & "|", StringComparison.OrdinalIgnoreCase)) Then
                _XML_Vorgelesen.Remove(VorgeleseneDatei)
            End If
        Next

        Return True

    End Function

#End Region

End Class
