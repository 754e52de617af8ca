' Builds a CycloneDX 1.6 SBOM as indented UTF-8 JSON from a component report, and checks such a
' document against the same report. Erzeugen writes the document in one forward pass through a
' single Utf8JsonWriter: metadata first, then one entry per report component with its packages and
' files nested inside, then runtime platforms, and finally a dependency list hung from the root
' application. The private helpers write optional blocks and skip them entirely when their input
' is blank. Pruefen parses the bytes back, collects every "name|hash" pair from the component
' tree, and reports each .dll or .exe file of the report that has no matching pair.
Imports System.IO
Imports System.Text.Json

Namespace Softwarekomponenten

  ''' <summary>
  ''' Erzeugt aus einem Komponentenbericht eine Software Bill of Materials
  ''' im Format CycloneDX 1.6.
  ''' </summary>
  Public NotInheritable Class clsKomponentenCycloneDx

    ''' <summary>
    ''' Used both to write specVersion and to check it in Pruefen, so the two always agree.
    ''' </summary>
    Public Const Spezifikation As String = "1.6"

    Private Shared ReadOnly SpdxKennungen As New HashSet(Of String)(
      New String() {"MIT", "Apache-2.0", "BSD-3-Clause", "PostgreSQL"},
      StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' All members are Shared, and the private constructor prevents instances.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function Erzeugen(Bericht As clsKomponentenBericht) As Byte()

      Using Speicher As New MemoryStream()
        Using oJson As New Utf8JsonWriter(Speicher, New JsonWriterOptions() With {.Indented = True})
          oJson.WriteStartObject()
          oJson.WriteString("$schema", "http://cyclonedx.org/schema/bom-1.6.schema.json")
          oJson.WriteString("bomFormat", "CycloneDX")
          oJson.WriteString("specVersion", Spezifikation)
          ' A fresh GUID is drawn on every call, so two exports of the same report never share a
          ' serial number.
          oJson.WriteString("serialNumber", "urn:uuid:" & Guid.NewGuid().ToString())
          oJson.WriteNumber("version", 1)
          oJson.WriteStartObject("metadata")
          oJson.WriteString("timestamp", Bericht.Erstellt.ToUniversalTime().ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", Globalization.CultureInfo.InvariantCulture))
          oJson.WriteStartObject("tools")
          oJson.WriteStartArray("components")
          oJson.WriteStartObject()
          oJson.WriteString("type", "application")
          oJson.WriteString("name", Bericht.Produktname & " – Export der Softwarekomponenten")
          oJson.WriteString("version", Bericht.Version)
          Lieferant(oJson, "melrevik GmbH")
          oJson.WriteEndObject()
          oJson.WriteEndArray()
          oJson.WriteEndObject()
          oJson.WriteStartObject("component")
          oJson.WriteString("type", "application")
          ' This bom-ref is repeated as the "ref" of the single dependency entry, so both literals
          ' must change together.
          oJson.WriteString("bom-ref", "multibasecs")
          Lieferant(oJson, "melrevik GmbH")
          oJson.WriteString("name", Bericht.Produktname)
          oJson.WriteString("version", Bericht.Version)
          oJson.WriteString("description", Bericht.Momentaufnahme)
          Eigenschaften(oJson, New Tuple(Of String, String)() {
            Tuple.Create("mbcs:edition", Bericht.Edition),
            Tuple.Create("mbcs:kanal", Bericht.Kanal),
            Tuple.Create("mbcs:architektur", Bericht.Architektur),
            Tuple.Create("mbcs:programmordner", Bericht.Programmordner)})
          oJson.WriteEndObject()
          ' Written after "component" is closed, so this supplier belongs to metadata itself.
          Lieferant(oJson, "melrevik GmbH")
          oJson.WriteEndObject()
          oJson.WriteStartArray("components")
          For Each Komponente As clsKomponente In Bericht.Komponenten
            KomponenteSchreiben(oJson, Komponente)
          Next
          ' Only runtime entries with an SbomName become platform components. The bom-ref comes
          ' from Bereich, lowercased with spaces turned into hyphens, e.g. "Net Runtime" gives
          ' "laufzeit-net-runtime".
          For Each oMerkmal In Bericht.Laufzeit.Where(Function(m) m.SbomName <> "")
            oJson.WriteStartObject()
            oJson.WriteString("type", "platform")
            oJson.WriteString("bom-ref", "laufzeit-" & oMerkmal.Bereich.ToLowerInvariant().Replace(" "c, "-"c))
            Lieferant(oJson, oMerkmal.SbomHersteller)
            oJson.WriteString("name", oMerkmal.SbomName)
            oJson.WriteString("version", oMerkmal.SbomVersion)
            oJson.WriteString("description", oMerkmal.Erlaeuterung)
            Eigenschaften(oJson, New Tuple(Of String, String)() {
              Tuple.Create("mbcs:lieferumfang", "nein, auf dem Rechner vorgefunden")})
            oJson.WriteEndObject()
          Next
          oJson.WriteEndArray()
          ' Only the report components are listed as dependencies of the root. Platform entries
          ' and nested packages or files are not.
          oJson.WriteStartArray("dependencies")
          oJson.WriteStartObject()
          oJson.WriteString("ref", "multibasecs")
          oJson.WriteStartArray("dependsOn")
          For Each Komponente As clsKomponente In Bericht.Komponenten
            oJson.WriteStringValue(Referenz(Komponente))
          Next
          oJson.WriteEndArray()
          oJson.WriteEndObject()
          oJson.WriteEndArray()
          oJson.WriteEndObject()
        End Using
        ' The buffer is read only after the inner Using has disposed the writer. Disposing flushes
        ' the pending JSON, and reading earlier could yield a truncated document.
        Return Speicher.ToArray()
      End Using

    End Function

    Private Shared Function Referenz(Komponente As clsKomponente) As String
      ' Bom-refs stay distinct only while Nummer differs between components.
      Return "komponente-" & Komponente.Nummer.ToString()
    End Function

    Private Shared Sub KomponenteSchreiben(oJson As Utf8JsonWriter, Komponente As clsKomponente)

      oJson.WriteStartObject()
      ' Art "Daten" wins over Eigen. Otherwise own components become "application" and all others
      ' "library".
      oJson.WriteString("type", If(Komponente.Art = "Daten", "data", If(Komponente.Eigen, "application", "library")))
      oJson.WriteString("bom-ref", Referenz(Komponente))
      Lieferant(oJson, Komponente.Hersteller)
      oJson.WriteString("name", Komponente.Name)
      oJson.WriteString("version", Komponente.Version)
      If Komponente.Zweck <> "" Then
        oJson.WriteString("description", Komponente.Zweck)
      End If
      LizenzSchreiben(oJson, Komponente.Lizenz)
      ' Exactly one purl goes onto the component itself. With several, they appear only on the
      ' nested package entries below. With none, no purl is written.
      If Komponente.Purls.Count = 1 Then
        oJson.WriteString("purl", Komponente.Purls(0))
      End If
      Eigenschaften(oJson, New Tuple(Of String, String)() {
        Tuple.Create("mbcs:kategorie", Komponente.Kategorie),
        Tuple.Create("mbcs:art", Komponente.Art),
        Tuple.Create("mbcs:bezugsquelle", Komponente.Quelle),
        Tuple.Create("mbcs:hinweis", Komponente.Hinweis),
        Tuple.Create("mbcs:augenmerk", If(Komponente.Augenmerk, "ja", ""))})

      oJson.WriteStartArray("components")
      If Komponente.Purls.Count > 1 Then
        For Each Untergruppe In Komponente.Dateien.
            Where(Function(d) d.Purl <> "").
            GroupBy(Function(d) d.Purl, StringComparer.OrdinalIgnoreCase).
            OrderBy(Function(g) g.Key, StringComparer.OrdinalIgnoreCase)
          Dim oDatei As clsKomponentenDatei = Untergruppe.First()
          oJson.WriteStartObject()
          oJson.WriteString("type", "library")
          oJson.WriteString("bom-ref", Referenz(Komponente) & "-" & oDatei.PaketId.ToLowerInvariant() & "@" & oDatei.PaketVersion)
          Lieferant(oJson, Komponente.Hersteller)
          oJson.WriteString("name", oDatei.PaketId)
          oJson.WriteString("version", oDatei.PaketVersion)
          LizenzSchreiben(oJson, Komponente.Lizenz)
          oJson.WriteString("purl", Untergruppe.Key)
          oJson.WriteEndObject()
        Next
      End If
      ' Every file is nested as a "file" entry whose name is its Pfad and whose hash content is
      ' its Sha256. Pruefen rebuilds exactly this "name|content" pair to find the file.
      For Each oDatei In Komponente.Dateien
        oJson.WriteStartObject()
        oJson.WriteString("type", "file")
        oJson.WriteString("bom-ref", Referenz(Komponente) & "-datei-" & oDatei.Pfad.ToLowerInvariant())
        oJson.WriteString("name", oDatei.Pfad)
        If oDatei.Dateiversion <> "" Then
          oJson.WriteString("version", oDatei.Dateiversion)
        End If
        oJson.WriteStartArray("hashes")
        oJson.WriteStartObject()
        oJson.WriteString("alg", "SHA-256")
        oJson.WriteString("content", oDatei.Sha256)
        oJson.WriteEndObject()
        oJson.WriteEndArray()
        Eigenschaften(oJson, New Tuple(Of String, String)() {
          Tuple.Create("mbcs:produktversion", oDatei.Produktversion),
          Tuple.Create("mbcs:assemblyversion", oDatei.Assemblyversion),
          Tuple.Create("mbcs:hersteller", oDatei.Hersteller),
          Tuple.Create("mbcs:groesse", oDatei.Groesse.ToString())})
        oJson.WriteEndObject()
      Next
      oJson.WriteEndArray()
      oJson.WriteEndObject()

    End Sub

    Private Shared Sub Lieferant(oJson As Utf8JsonWriter, Name As String)
      ' Null, empty or whitespace names leave out the supplier block rather than writing an empty
      ' one.
      If String.IsNullOrWhiteSpace(Name) Then Exit Sub
      oJson.WriteStartObject("supplier")
      oJson.WriteString("name", Name)
      oJson.WriteEndObject()
    End Sub

    Private Shared Sub LizenzSchreiben(oJson As Utf8JsonWriter, Lizenz As String)
      If String.IsNullOrWhiteSpace(Lizenz) Then Exit Sub
      oJson.WriteStartArray("licenses")
      oJson.WriteStartObject()
      oJson.WriteStartObject("license")
      oJson.WriteString(If(SpdxKennungen.Contains(Lizenz), "id", "name"), Lizenz)
      oJson.WriteEndObject()
      oJson.WriteEndObject()
      oJson.WriteEndArray()
    End Sub

    Private Shared Sub Eigenschaften(oJson As Utf8JsonWriter, Werte As IEnumerable(Of Tuple(Of String, String)))
      ' Pairs whose value is Nothing or empty are dropped. If none remain, no "properties" array
      ' is written at all.
      Dim Mit As List(Of Tuple(Of String, String)) = Werte.Where(Function(w) Not String.IsNullOrEmpty(w.Item2)).ToList()
      If Mit.Count = 0 Then Exit Sub
      oJson.WriteStartArray("properties")
      For Each Wert In Mit
        oJson.WriteStartObject()
        oJson.WriteString("name", Wert.Item1)
        oJson.WriteString("value", Wert.Item2)
        oJson.WriteEndObject()
      Next
      oJson.WriteEndArray()
    End Sub

    ''' <summary>
    ''' Prüft eine erzeugte Software Bill of Materials auf
    ''' Strukturmängel. Liefert je Fund eine Meldung; leer bedeutet passt.
    ''' </summary>
    Public Shared Function Pruefen(Sbom As Byte(), Bericht As clsKomponentenBericht) As List(Of String)

      ' Returns an empty list when no defect is found. Invalid JSON is not reported here, because
      ' JsonDocument.Parse throws for it.
      Dim Meldungen As New List(Of String)()
      ' Keys have the form "path|hash" and are compared ignoring case, so differences in letter
      ' case of hash or path do not count as missing.
      Dim Pruefsummen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      Using oJson As JsonDocument = JsonDocument.Parse(Sbom)
        Dim oRoot As JsonElement = oJson.RootElement
        Dim oWert As JsonElement
        If Not oRoot.TryGetProperty("bomFormat", oWert) OrElse oWert.GetString() <> "CycloneDX" Then
          Meldungen.Add("SBOM: bomFormat fehlt oder ist nicht CycloneDX.")
        End If
        If Not oRoot.TryGetProperty("specVersion", oWert) OrElse oWert.GetString() <> Spezifikation Then
          Meldungen.Add("SBOM: specVersion ist nicht " & Spezifikation & ".")
        End If
        ' Only the top-level "components" array is searched. The metadata component is not, which
        ' is fine because it carries no hashes.
        If oRoot.TryGetProperty("components", oWert) AndAlso oWert.ValueKind = JsonValueKind.Array Then
          Sammeln(oWert, Pruefsummen)
        Else
          Meldungen.Add("SBOM: components fehlt.")
        End If
      End Using

      ' Only .dll and .exe files are required to have a hash. For the pairs to match, the report
      ' must be the one that produced the SBOM.
      For Each oDatei In Bericht.Dateien.Where(Function(d) d.IstBinaerdatei)
        If Not Pruefsummen.Contains(oDatei.Pfad & "|" & oDatei.Sha256) Then
          Meldungen.Add("SBOM: Datei ohne Prüfsumme: " & oDatei.Pfad)
        End If
      Next

      Return Meldungen

    End Function

    Private Shared Sub Sammeln(Komponenten As JsonElement, Pruefsummen As HashSet(Of String))
      ' Any entry with both "hashes" and "name" contributes one key per hash "content", whatever
      ' its type. The recursion into nested "components" reaches the file entries placed under
      ' each report component.
      For Each oKomponente In Komponenten.EnumerateArray()
        Dim oHashes As JsonElement
        Dim oName As JsonElement
        If oKomponente.TryGetProperty("hashes", oHashes) AndAlso oKomponente.TryGetProperty("name", oName) Then
          For Each oHash In oHashes.EnumerateArray()
            Dim oWert As JsonElement
            If oHash.TryGetProperty("content", oWert) Then
              Pruefsummen.Add(oName.GetString() & "|" & oWert.GetString())
            End If
          Next
        End If
        Dim oUnter As JsonElement
        If oKomponente.TryGetProperty("components", oUnter) AndAlso oUnter.ValueKind = JsonValueKind.Array Then
          Sammeln(oUnter, Pruefsummen)
        End If
      Next
    End Sub

  End Class

End Namespace
