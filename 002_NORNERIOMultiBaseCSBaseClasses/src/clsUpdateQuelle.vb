' Knows where desktop release information lives and turns the release and changelog JSON texts
' into checked results, without any HTTP of its own. A caller first builds the per-channel
' release.json location and maps its product type to an edition label. It then hands the fetched
' text to Angebot, which returns an offer only for a well-formed version from the expected channel
' whose package has a known positive size. Aenderungen flattens all change descriptions into one
' list. Both parsers strip a leading byte-order mark and answer malformed JSON with Nothing or an
' empty list instead of an exception.
Imports System.Text.Json
Imports System.Text.RegularExpressions

''' <summary>
''' Zentrale, HTTP-freie Informationsquelle für den Update-Check.
''' Beschreibt das Release-Ablagemodell sowie die reinen JSON-Auswertungen
''' (geparstes Angebot und Änderungstexte).
''' </summary>
Friend NotInheritable Class clsUpdateQuelle

    ''' <summary>Root-Ablageort der Desktop-Releases im Object-Storage (ohne abschließenden Schrägstrich).</summary>
    Friend Const Ablage As String = "https://storage.example/releases/desktop"

    ''' <summary>Externe Changelog-API.</summary>
    Friend Const ChangelogAdresse As String = "https://api.example/changelog?product=MultiBaseCS%20Desktop&format=json&since_version="

    ''' <summary>
    ''' With a private constructor the class cannot be instantiated, so it is used only through its
    ''' shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>Adresse des kanalabhängigen Release-Hinweises (<c>releases/desktop/&lt;kanal&gt;/release.json</c>).</summary>
    Friend Shared Function ReleaseAdresse(ByVal Kanal As String) As String
        ' Kanal is inserted unchanged. For example, channel "stable" yields the storage root
        ' followed by /stable/release.json.
        Return Ablage & "/" & Kanal & "/release.json"
    End Function

    ''' <summary>Produktbezeichnung für den Dateinamen des Update-Pakets je Produktart.</summary>
    Friend Shared Function Edition(ByVal AppType As Integer, ByVal AppEdition As Integer) As String
        ' Unknown codes give an empty string, which makes Angebot return Nothing at once. Code 400
        ' splits on AppEdition, where only 1 selects the first label.
        Select Case AppType
            Case 200
                Return "Home"
            Case 300
                Return "Professional"
            Case 400
                Return If(AppEdition = 1, "BirdBase", "Server")
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Wertet den kanalabhängigen Release-Hinweis der aktuell zulässigen Version aus.
    ''' Liest zugleich die Dateigröße des zur eigenen Produktart passenden Installers.
    ''' Liefert bei unvollständigen oder inkonsistenten Angaben <see langword="Nothing"/>.
    ''' </summary>
    Friend Shared Function Angebot(ByVal Json As String, ByVal Kanal As String, ByVal Edition As String) As clsAngebot
        ' An empty edition is rejected before parsing, because no package name could be matched
        ' for it.
        If String.IsNullOrWhiteSpace(Json) OrElse Edition = "" Then Return Nothing

        Dim Version As String = ""
        Dim Quelle As String = ""
        ' This is the package name searched for in the files array. It is compared ignoring case,
        ' and it differs from the versioned download name built below.
        Dim Dateiname As String = "MultiBaseCS-" & Edition & "-x64.zip"
        Dim Groesse As Long = 0

        Try
            ' TrimStart drops a leading byte-order mark (U+FEFF), so text that starts with one
            ' still parses as JSON.
            Using Dokument As JsonDocument = JsonDocument.Parse(Json.TrimStart(ChrW(&HFEFF)))
                Dim Wurzel As JsonElement = Dokument.RootElement
                If Wurzel.ValueKind <> JsonValueKind.Object Then Return Nothing

                Dim Eigenschaft As JsonElement
                If Wurzel.TryGetProperty("version", Eigenschaft) AndAlso Eigenschaft.ValueKind = JsonValueKind.String Then
                    Version = Eigenschaft.GetString()
                End If
                If Wurzel.TryGetProperty("channel", Eigenschaft) AndAlso Eigenschaft.ValueKind = JsonValueKind.String Then
                    Quelle = Eigenschaft.GetString()
                End If
                If Wurzel.TryGetProperty("files", Eigenschaft) AndAlso Eigenschaft.ValueKind = JsonValueKind.Array Then
                    ' Entries that are not objects, or whose name does not match, are skipped. If
                    ' several entries match, a later numeric size overwrites an earlier one.
                    For Each Datei As JsonElement In Eigenschaft.EnumerateArray()
                        If Datei.ValueKind <> JsonValueKind.Object Then Continue For
                        Dim Name As JsonElement
                        If Not Datei.TryGetProperty("name", Name) OrElse Name.ValueKind <> JsonValueKind.String Then Continue For
                        If Not String.Equals(Name.GetString(), Dateiname, StringComparison.OrdinalIgnoreCase) Then Continue For
                        Dim Wert As JsonElement
                        If Datei.TryGetProperty("size", Wert) AndAlso Wert.ValueKind = JsonValueKind.Number Then Wert.TryGetInt64(Groesse)
                    Next
                End If
            End Using
        Catch Fehler As JsonException
            ' Malformed JSON yields Nothing instead of throwing; only JsonException is caught
            ' here.
            Return Nothing
        End Try

        ' Prüfung: Version plausibel, Kanal gültig, Größe bekannt und größer Null.
        If Not Regex.IsMatch(Version, "^\d{1,4}\.\d{1,4}\.\d{1,4}$") Then Return Nothing
        ' The channel named inside the document must equal the requested one, ignoring case, so a
        ' hint that names another channel is refused.
        If Not String.Equals(Quelle, Kanal, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        ' A missing size, a non-matching file or a zero size all leave this at 0 or below, and the
        ' offer is rejected.
        If Groesse <= 0 Then Return Nothing

        ' The address keeps the dotted version in its path, while the local file name appends it
        ' without dots. For example, version 3.12.0 gives the suffix _3120 before .zip.
        Return New clsAngebot With {
            .Version = Version,
            .Adresse = "https://storage.example/releases/desktop/versions/" & Version & "/" & Dateiname,
            .Dateiname = "MultiBaseCS-" & Edition & "-x64_" & Version.Replace(".", "") & ".zip",
            .Groesse = Groesse
        }
    End Function

    ''' <summary>
    ''' Wertet die Änderungshinweise aus. Jede Versionsgruppe liefert Stichpunkte;
    ''' ungültige Einträge und leere Punkte werden verworfen.
    ''' </summary>
    Friend Shared Function Aenderungen(ByVal Json As String) As List(Of String)
        Dim Punkte As New List(Of String)
        ' Empty input, a non-object root or a missing versions array each return an empty list,
        ' never Nothing.
        If String.IsNullOrWhiteSpace(Json) Then Return Punkte

        Try
            Using Dokument As JsonDocument = JsonDocument.Parse(Json.TrimStart(ChrW(&HFEFF)))
                If Dokument.RootElement.ValueKind <> JsonValueKind.Object Then Return Punkte
                Dim Versionen As JsonElement
                If Not Dokument.RootElement.TryGetProperty("versions", Versionen) OrElse
                   Versionen.ValueKind <> JsonValueKind.Array Then Return Punkte

                ' Groups and entries are visited in document order, so the points keep the
                ' changelog's order; malformed groups or entries are skipped without ending the
                ' loop.
                For Each Gruppe As JsonElement In Versionen.EnumerateArray()
                    If Gruppe.ValueKind <> JsonValueKind.Object Then Continue For
                    Dim Eintraege As JsonElement
                    If Not Gruppe.TryGetProperty("entries", Eintraege) OrElse Eintraege.ValueKind <> JsonValueKind.Array Then Continue For
                    For Each Eintrag As JsonElement In Eintraege.EnumerateArray()
                        If Eintrag.ValueKind <> JsonValueKind.Object Then Continue For
                        Dim Beschreibung As JsonElement
                        If Not Eintrag.TryGetProperty("description", Beschreibung) OrElse Beschreibung.ValueKind <> JsonValueKind.String Then Continue For
                        Dim Text As String = Beschreibung.GetString().Trim()
                        ' Descriptions that are blank after trimming are dropped.
                        If Text <> "" Then Punkte.Add(Text)
                    Next
                Next
            End Using
        Catch Fehler As JsonException
            ' A parse error returns a fresh empty list, never a partial one.
            Return New List(Of String)
        End Try

        Return Punkte
    End Function

    ''' <summary>Geprüftes Update-Angebot der aktuell zulässigen Version.</summary>
    Friend NotInheritable Class clsAngebot
        ''' <summary>
        ''' These defaults are empty strings and zero; Angebot fills every property before returning
        ''' an instance.
        ''' </summary>
        Friend Property Version As String = ""
        Friend Property Adresse As String = ""
        Friend Property Dateiname As String = ""
        Friend Property Groesse As Long = 0
    End Class

End Class
