' Builds an index from each file name to the NuGet packages that ship it, by reading every
' .deps.json file in one folder. Lesen creates an empty instance and passes each file's text to
' Einlesen. Einlesen walks targets, then frameworks, then packages, then their runtime, native and
' resources sections, adding one clsEintrag per file and taking the package type from the
' libraries section. Suchen then reads that shared dictionary to reduce the candidates for a path
' and file version to a single entry, so every file must be read before lookups give complete
' answers.
Namespace Softwarekomponenten
  ''' <summary>
  ''' Hilfsfunktion die alle Dateien die auf ".deps.json" enden einliest und zu einer Datei das NuGet-Paket finden kann.
  ''' </summary>
  Public NotInheritable Class clsDepsJson

    ''' <summary>
    ''' Keys are bare file names, or "locale/file" for resource assemblies, compared
    ''' case-insensitively; each list is non-empty and holds at most one entry per package id and
    ''' version.
    ''' </summary>
    Private ReadOnly _Eintraege As New Dictionary(Of String, List(Of clsEintrag))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Private, so Lesen is the only way to get a filled instance.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function Lesen(Ordner As String) As clsDepsJson
      Dim liste As New clsDepsJson

      ' Only the top folder is searched; with no matching files the index stays empty and Suchen
      ' returns Nothing for every path.
      Dim dateien As String() = System.IO.Directory.GetFiles(Ordner, "*.deps.json")
      For Each datei In dateien
        liste.Einlesen(System.IO.File.ReadAllText(datei))
      Next

      Return liste
    End Function

    Friend Sub Einlesen(Json As String)
      ' A leading U+FEFF byte order mark is removed so parsing starts at the JSON itself;
      ' malformed JSON throws and stops Lesen before any later file is read.
      Using dokument As System.Text.Json.JsonDocument = System.Text.Json.JsonDocument.Parse(Json.TrimStart(ChrW(&HFEFF)))
        Dim wurzel As System.Text.Json.JsonElement = dokument.RootElement
        Dim bibliotheken As System.Text.Json.JsonElement
        Dim hatBibliotheken As Boolean = False

        ' Der Pakettyp liegt unter "libraries", nicht unter "targets".
        If wurzel.TryGetProperty("libraries", bibliotheken) AndAlso bibliotheken.ValueKind = System.Text.Json.JsonValueKind.Object Then
          hatBibliotheken = True
        End If

        ' Without a "targets" object nothing from this file is indexed, even if "libraries"
        ' exists.
        If Not wurzel.TryGetProperty("targets", Nothing) OrElse Not wurzel.GetProperty("targets").ValueKind = System.Text.Json.JsonValueKind.Object Then Exit Sub

        For Each framework As System.Text.Json.JsonProperty In wurzel.GetProperty("targets").EnumerateObject()
          If Not framework.Value.ValueKind = System.Text.Json.JsonValueKind.Object Then
            Continue For
          End If

          For Each paket As System.Text.Json.JsonProperty In framework.Value.EnumerateObject()
            ' Package keys have the form "Id/Version", for example "Newtonsoft.Json/13.0.1" splits
            ' at index 15 into "Newtonsoft.Json" and "13.0.1"; only the first slash counts.
            Dim Trennung As Integer = paket.Name.IndexOf("/"c)
            Dim Typ As String = ""
            Dim BibliothekElement As System.Text.Json.JsonElement
            Dim TypElement As System.Text.Json.JsonElement

            ' Skips keys with no slash (-1) or with nothing before it (0).
            If Trennung <= 0 Then Continue For

            ' Typ stays "" when libraries is missing, has no matching key, or its "type" is not a
            ' string.
            If hatBibliotheken AndAlso bibliotheken.TryGetProperty(paket.Name, BibliothekElement) AndAlso
               BibliothekElement.TryGetProperty("type", TypElement) AndAlso TypElement.ValueKind = System.Text.Json.JsonValueKind.String Then
              Typ = TypElement.GetString()
            End If

            For Each Bereich As String In {"runtime", "native", "resources"}
              Dim Bereichinhalt As System.Text.Json.JsonElement

              If Not paket.Value.TryGetProperty(Bereich, Bereichinhalt) OrElse Not Bereichinhalt.ValueKind = System.Text.Json.JsonValueKind.Object Then
                Continue For
              End If

              For Each Pfad As System.Text.Json.JsonProperty In Bereichinhalt.EnumerateObject()
                ' Directories are dropped, so "lib/net6.0/Foo.dll" is stored as "Foo.dll" and
                ' equal names from different folders share one list.
                Dim Dateiname As String = System.IO.Path.GetFileName(Pfad.Name)

                If Bereich = "resources" Then
                  ' A missing locale yields "", giving a key such as "/Foo.resources.dll".
                  Dim Kultur As String = Zeichenkette(Pfad.Value, "locale")
                  Dateiname = $"{Kultur}/{Dateiname}"
                End If

                Dim eintrag As New clsEintrag() With {
                  .PaketId = paket.Name.Substring(0, Trennung),
                  .PaketVersion = paket.Name.Substring(Trennung + 1),
                  .Typ = Typ,
                  .Dateiversion = Zeichenkette(Pfad.Value, "fileVersion"),
                  .Assemblyversion = Zeichenkette(Pfad.Value, "assemblyVersion")
                }

                Dim Liste As List(Of clsEintrag) = Nothing
                If Not _Eintraege.TryGetValue(Dateiname, Liste) Then
                  Liste = New List(Of clsEintrag)
                  _Eintraege.Add(Dateiname, Liste)
                End If
                ' The first framework seen wins, so its fileVersion and assemblyVersion are the
                ' ones kept for that package version.
                If Not Liste.Any(Function(e) e.PaketId = eintrag.PaketId AndAlso e.PaketVersion = eintrag.PaketVersion) Then
                  ' Mehrere Frameworks enthalten meist dieselbe Abhängigkeit.
                  Liste.Add(eintrag)
                End If
              Next
            Next
          Next
        Next

      End Using
    End Sub

    ''' <summary>
    ''' Expects forward slashes; a path without "/" is used whole as the file name. Returns Nothing
    ''' when the name is not indexed.
    ''' </summary>
    Public Function Suchen(Pfad As String, Dateiversion As String) As clsEintrag
      Dim Dateiname As String = Pfad.Substring(Pfad.LastIndexOf("/"c) + 1)
      Dim Eintraege As List(Of clsEintrag) = Nothing

      ' Satellitenassemblies sind unter "Kultur/Datei.resources.dll" abgelegt,
      ' deshalb dient bei ihnen der gesamte Pfad als Schlüssel.
      If Pfad.EndsWith(".resources.dll", StringComparison.OrdinalIgnoreCase) AndAlso Pfad.Contains("/"c) Then
        ' The whole path must equal the stored "locale/file" key, so a path with extra directories
        ' before the locale finds nothing.
        If Not _Eintraege.TryGetValue(Pfad, Eintraege) Then Return Nothing
      Else
        If Not _Eintraege.TryGetValue(Dateiname, Eintraege) Then Return Nothing
      End If

      ' A single candidate is returned without checking the file version.
      If Eintraege.Count = 1 Then Return Eintraege(0)

      ' Entries typed "package" are preferred over other types; if none has that type, all
      ' candidates stay.
      If Eintraege.Any(Function(e) e.Typ = "package") Then
        Dim Paketbezug = Eintraege.Where(Function(e) e.Typ = "package").ToList()
        Eintraege = Paketbezug
      End If
      If Eintraege.Count = 1 Then Return Eintraege(0)

      ' Entries without a file version never match, and the comparison is exact text equality.
      Dim uebereinstimmung As List(Of clsEintrag) = Eintraege.
        Where(Function(e) e.Dateiversion <> "" AndAlso e.Dateiversion = Dateiversion).
        ToList()
      ' Accepts the match only when all matches belong to one package version; zero matches or
      ' several packages fall through.
      If uebereinstimmung.Select(Function(e) e.PaketId & "/" & e.PaketVersion).Distinct().Count() = 1 Then
        Return uebereinstimmung(0)
      End If

      ' Falls back to the highest package version; the list is never empty here, and equal
      ' versions keep their insertion order.
      Return Eintraege.
        OrderByDescending(Function(e) VersionOderNull(e.PaketVersion)).
        First()
    End Function

    ''' <summary>
    ''' Drops any pre-release suffix, so "2.0.0-beta" ranks like 2.0.0; text Version cannot parse,
    ''' such as "5" with one component, becomes 0.0 and ranks lowest.
    ''' </summary>
    Private Shared Function VersionOderNull(Text As String) As Version
      Dim v As Version = Nothing
      Dim ohneErweiterung As String = Text.Split("-"c)(0)

      If Version.TryParse(ohneErweiterung, v) Then Return v

      Return New Version(0, 0)
    End Function

    ''' <summary>
    ''' Returns "" when the element is not an object, lacks the property, or holds a non-string
    ''' value.
    ''' </summary>
    Private Shared Function Zeichenkette(Element As System.Text.Json.JsonElement, Name As String) As String
      Dim Eigenschaft As System.Text.Json.JsonElement

      If Element.ValueKind = System.Text.Json.JsonValueKind.Object AndAlso
         Element.TryGetProperty(Name, Eigenschaft) AndAlso Eigenschaft.ValueKind = System.Text.Json.JsonValueKind.String Then
        Return Eigenschaft.GetString()
      End If

      Return ""
    End Function

    ''' <summary>
    ''' One package version that supplies a file; every property defaults to "" so comparisons never
    ''' meet Nothing.
    ''' </summary>
    Public NotInheritable Class clsEintrag
      Public Property PaketId As String = ""
      Public Property PaketVersion As String = ""
      Public Property Typ As String = ""
      Public Property Dateiversion As String = ""
      Public Property Assemblyversion As String = ""
    End Class
  End Class
End Namespace
