' Turns a component report into one self-contained HTML string. It reads the template embedded in
' the assembly and replaces each {{NAME}} placeholder with a fragment built by the private
' helpers: chips, key figures, runtime rows, the attention list, category navigation, category
' sections and the file table. All report text goes through E, the HTML encoder, before it is
' inserted. Navigation and sections derive their anchor ids from the same category index, so each
' link hits its section. The class has only shared members and a private constructor.
Imports System.Net
Imports System.Text

Namespace Softwarekomponenten

    ''' <summary>
    ''' Überführt einen aufbereiteten <see cref="clsKomponentenBericht"/> in ein
    ''' druckfähiges, selbstenthaltendes HTML-Dokument (durchsuchbar, mit
    ''' ein-/ausklappbarer Dateiliste, im Druck günstig umbrechend). Das
    ''' Dokument entsteht aus der in die Assembly eingebetteten Ressourcenvorlage.
    ''' </summary>
    Public NotInheritable Class clsKomponentenHtml

        ''' <summary>
        ''' Must match the manifest name of the embedded template exactly. If it does not,
        ''' GetManifestResourceStream returns Nothing and Erzeugen throws instead of producing a
        ''' report.
        ''' </summary>
        Public Const RessourcenName As String = "NORNERIO.MultiBaseCS.BaseClasses.Softwarekomponenten.vorlage.html"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Loads the template first, then builds every fragment, then substitutes them. Bericht and
        ''' its collections are dereferenced without checks, so Bericht must be fully populated.
        ''' </summary>
        Public Shared Function Erzeugen(Bericht As clsKomponentenBericht) As String
            Dim Vorlage As String

            Using Strom As System.IO.Stream = GetType(clsKomponentenHtml).Assembly.GetManifestResourceStream(RessourcenName)
                If Strom Is Nothing Then
                    Throw New InvalidOperationException("Die Vorlage des HTML-Berichts fehlt in der Assembly (" & RessourcenName & ").")
                End If

                ' Reading as UTF-8 keeps non-ASCII characters in the template intact.
                Using Leser As New System.IO.StreamReader(Strom, System.Text.Encoding.UTF8)
                    Vorlage = Leser.ReadToEnd()
                End Using
            End Using

            ' Every value is already HTML-safe: plain fields are encoded here, and the helper
            ' fragments encode their own text. "N0" uses the current culture's group separator, so
            ' 1234 files become "1.234" under German culture and "1,234" under en-US. The footer
            ' is encoded as one whole string.
            Dim Platzhalter As New Dictionary(Of String, String) From {
                {"PRODUKT", E(Bericht.Produktname)},
                {"VERSION", E(Bericht.Version)},
                {"CHIPS", Chips(Bericht)},
                {"MOMENT", E(Bericht.Momentaufnahme)},
                {"KENNZAHLEN", Kennzahlen(Bericht)},
                {"LAUFZEIT", Laufzeit(Bericht)},
                {"AUGENMERK", Augenmerk(Bericht)},
                {"NAV", Navigation(Bericht)},
                {"ABSCHNITTE", Abschnitte(Bericht)},
                {"ORDNER", E(Bericht.Programmordner)},
                {"ANZAHL_DATEIEN", Bericht.Dateien.Count.ToString("N0")},
                {"DATEIEN", Dateien(Bericht)},
                {"FUSS", E("melrevik GmbH · Softwarekomponenten " & Bericht.Produktname & " " & Bericht.Version &
                           " · erstellt am " & Bericht.Erstellt.ToString("dd.MM.yyyy HH:mm") & " Uhr")}
            }

            Dim Ergebnis As New StringBuilder(Vorlage)

            ' StringBuilder.Replace swaps every occurrence of the key in the whole buffer. A
            ' placeholder the template lacks is simply skipped.
            For Each Eintrag As KeyValuePair(Of String, String) In Platzhalter
                Ergebnis.Replace("{{" & Eintrag.Key & "}}", Eintrag.Value)
            Next

            Return Ergebnis.ToString()
        End Function

        ''' <summary>
        ''' Maps Nothing to an empty string so missing fields render as blank text instead of
        ''' throwing. For example, "a&lt;b" becomes "a&amp;lt;b".
        ''' </summary>
        Private Shared Function E(Text As String) As String
            Return WebUtility.HtmlEncode(If(Text, ""))
        End Function

        Private Shared Function Chips(Bericht As clsKomponentenBericht) As String
            Dim Teile As New StringBuilder()

            ' FirstOrDefault yields Nothing when no runtime entry has Bereich "Laufzeitumgebung",
            ' and the loop then drops that chip. The concatenated chips are never empty because of
            ' their fixed prefixes, so "Version", "Kanal" and "erstellt" always appear.
            Dim Texte() As String = {
                "Version " & Bericht.Version,
                "Kanal " & Bericht.Kanal,
                Bericht.Architektur,
                Bericht.Laufzeit.Where(Function(m) m.Bereich = "Laufzeitumgebung").Select(Function(m) m.Wert).FirstOrDefault(),
                "erstellt " & Bericht.Erstellt.ToString("dd.MM.yyyy")
            }

            For Each Chip As String In Texte
                If Not String.IsNullOrEmpty(Chip) Then
                    Teile.Append("<span>").Append(E(Chip)).Append("</span>")
                End If
            Next

            Return Teile.ToString()
        End Function

        Private Shared Function Kennzahlen(Bericht As clsKomponentenBericht) As String
            Dim Zahlen As New StringBuilder()

            ' Each tuple pairs a count with its label. The count is formatted with the culture's
            ' thousands separator, and only the label is encoded.
            For Each Eintrag As Tuple(Of Integer, String) In {
                Tuple.Create(Bericht.Komponenten.Count, "Komponenten insgesamt"),
                Tuple.Create(Bericht.AnzahlDrittanbieter, "Komponenten von Drittanbietern"),
                Tuple.Create(Bericht.AnzahlEigen, "Eigenentwicklungen der melrevik GmbH"),
                Tuple.Create(Bericht.AnzahlBinaerdateien, "Programmdateien (DLL/EXE)"),
                Tuple.Create(Bericht.Dateien.Count, "Dateien im Programmordner")
            }

                Zahlen.Append("<div class=""kz""><b>").Append(Eintrag.Item1.ToString("N0")).Append("</b><span>").Append(E(Eintrag.Item2)).Append("</span></div>")
            Next

            Return Zahlen.ToString()
        End Function

        Private Shared Function Laufzeit(Bericht As clsKomponentenBericht) As String
            Dim Text As New StringBuilder()

            ' The two fixed rows for product and version always come before the report's own
            ' runtime entries.
            Zeile(Text, "Produkt", Bericht.Produktname, "Hersteller melrevik GmbH. Programmordner " & Bericht.Programmordner & ".")
            Zeile(Text, "Version", Bericht.Version & " (" & Bericht.Kanal & ")", "Laut Dateiversion des Programms; Architektur " & Bericht.Architektur & ".")

            For Each Merkmal As clsLaufzeitMerkmal In Bericht.Laufzeit
                Zeile(Text, Merkmal.Bereich, Merkmal.Wert, Merkmal.Erlaeuterung)
            Next

            Return Text.ToString()
        End Function

        ''' <summary>
        ''' Writes one three-column row: area, value and explanation. Each column is encoded
        ''' separately.
        ''' </summary>
        Private Shared Sub Zeile(Text As StringBuilder, Bereich As String, Wert As String, Erlaeuterung As String)
            Text.Append("<div class=""lz""><div class=""lzk"">").Append(E(Bereich))
            Text.Append("</div><div class=""lzw"">").Append(E(Wert))
            Text.Append("</div><div class=""lze"">").Append(E(Erlaeuterung)).Append("</div></div>")
        End Sub

        Private Shared Function Augenmerk(Bericht As clsKomponentenBericht) As String
            ' With no marked components it returns "", so the AUGENMERK placeholder disappears
            ' from the page completely.
            Dim Markierte As List(Of clsKomponente) = Bericht.Komponenten.Where(Function(k) k.Augenmerk).ToList()

            If Markierte.Count = 0 Then
                Return ""
            End If

            Dim Text As New StringBuilder()

            Text.Append("<div class=""karte""><h2>Komponenten mit besonderem Augenmerk</h2>")
            Text.Append("<p class=""muted"" style=""margin-top:0"">Komponenten, deren Produktlinie nicht mehr oder nur eingeschränkt gepflegt wird oder deren Fassung sich nicht bestimmen lässt.</p><ul class=""augenmerk"">")

            For Each Komponente As clsKomponente In Markierte
                Text.Append("<li><strong>").Append(E(Komponente.Name)).Append("</strong> ").Append(E(Komponente.Version))

                ' In Visual Basic, Nothing = "" is True, so a missing Hinweis is treated like an
                ' empty one and adds no dash.
                If Komponente.Hinweis <> "" Then
                    Text.Append(" – ").Append(E(Komponente.Hinweis))
                End If

                Text.Append("</li>")
            Next

            Text.Append("</ul></div>")

            Return Text.ToString()
        End Function

        ''' <summary>
        ''' The id is the category's position in Bericht.Kategorien. The third category, for
        ''' example, gets "kat2". Both callers pass categories taken from that same list, so the
        ''' index is found. Duplicate names would share the first index.
        ''' </summary>
        Private Shared Function KategorieId(Bericht As clsKomponentenBericht, Kategorie As String) As String
            Return "kat" & Bericht.Kategorien.IndexOf(Kategorie).ToString()
        End Function

        Private Shared Function Navigation(Bericht As clsKomponentenBericht) As String
            Dim Text As New StringBuilder()

            For Each Kategorie As String In Bericht.Kategorien
                ' Empty categories are skipped here and in Abschnitte by the same test, so every
                ' navigation link has a matching section.
                Dim Anzahl As Integer = Bericht.Komponenten.Where(Function(k) k.Kategorie = Kategorie).Count()

                If Anzahl = 0 Then
                    Continue For
                End If

                Text.Append("<a href=""#").Append(KategorieId(Bericht, Kategorie)).Append(""">").Append(E(Kategorie))
                Text.Append("<span>").Append(Anzahl).Append("</span></a>")
            Next

            Return Text.ToString()
        End Function

        Private Shared Function Abschnitte(Bericht As clsKomponentenBericht) As String
            Dim Text As New StringBuilder()

            For Each Kategorie As String In Bericht.Kategorien
                Dim Komponenten As List(Of clsKomponente) = Bericht.Komponenten.Where(Function(k) k.Kategorie = Kategorie).ToList()

                If Komponenten.Count = 0 Then
                    Continue For
                End If

                Text.Append("<section class=""kat"" id=""").Append(KategorieId(Bericht, Kategorie)).Append(""">")
                Text.Append("<h3>").Append(E(Kategorie)).Append(" <span class=""zahl"">").Append(Komponenten.Count).Append("</span></h3>")
                Text.Append("<div class=""tabwrap""><table>")
                Text.Append("<thead><tr><th>Nr.</th><th>Komponente und Zweck</th><th>Hersteller</th><th>Version</th>" &
                        "<th>Art / Quelle</th><th>Lizenz</th><th>Paket-URL / Dateien</th></tr></thead><tbody>")

                For Each Komponente As clsKomponente In Komponenten
                    ' Combines name, vendor, version, packages, purpose, license and file names
                    ' into one space-separated string. It is lowercased with the invariant
                    ' culture, so the stored search text does not depend on the machine's culture.
                    ' Null parts simply become empty gaps.
                    Dim Such As String = String.Join(" "c, New String() {Komponente.Name,
                                                                     Komponente.Hersteller,
                                                                     Komponente.Version,
                                                                     String.Join(" "c, Komponente.Pakete),
                                                                     Komponente.Zweck,
                                                                     Komponente.Lizenz,
                                                                     String.Join(" "c, Komponente.Dateien.Select(Function(d) d.Name))
                                                                    }).ToLowerInvariant()

                    ' The data attributes hold the encoded search text and a "1"/"0" flag for
                    ' marked components.
                    Text.Append("<tr data-such=""").Append(E(Such)).Append(""" data-augenmerk=""").Append(If(Komponente.Augenmerk, "1", "0")).Append(""">")

                    Text.Append("<td class=""nr"">").Append(Komponente.Nummer).Append("</td>")

                    Text.Append("<td><div class=""kname"">").Append(E(Komponente.Name))

                    If Komponente.Augenmerk Then
                        Text.Append(" <span class=""badge warn"">Augenmerk</span>")
                    End If

                    Text.Append("</div><div class=""zweck"">").Append(E(Komponente.Zweck)).Append("</div>")

                    If Komponente.Hinweis <> "" Then
                        Text.Append("<div class=""hinweis"">").Append(E(Komponente.Hinweis)).Append("</div>")
                    End If

                    Text.Append("</td>")

                    Text.Append("<td>").Append(E(Komponente.Hersteller)).Append("</td>")

                    Text.Append("<td><span class=""pill"">").Append(E(Komponente.Version)).Append("</span></td>")

                    Text.Append("<td class=""klein"">").Append(E(Komponente.Art)).Append("<br><span class=""muted"">").Append(E(Komponente.Quelle)).Append("</span></td>")

                    Text.Append("<td class=""klein"">")

                    ' An empty or Nothing license shows a dash placeholder instead of an empty
                    ' cell.
                    If Komponente.Lizenz = "" Then
                        Text.Append("<span class=""leer"">–</span>")
                    Else
                        Text.Append(E(Komponente.Lizenz))
                    End If

                    Text.Append("</td>")

                    Text.Append("<td class=""klein"">").Append(Purls(Komponente))

                    ' Chooses singular only for exactly one file. Zero or two files read "0
                    ' Dateien" or "2 Dateien".
                    Text.Append("<details><summary>").Append(Komponente.Dateien.Count).Append(If(Komponente.Dateien.Count = 1, " Datei", " Dateien")).Append("</summary><ul class=""dl"">")

                    For Each Datei As clsKomponentenDatei In Komponente.Dateien
                        Text.Append("<li><code>").Append(E(Datei.Pfad)).Append("</code> <span class=""dv"">").Append(E(Datei.Dateiversion)).Append("</span></li>")
                    Next

                    Text.Append("</ul></details></td>")

                    Text.Append("</tr>")
                Next

                Text.Append("</tbody></table></div></section>")
            Next

            Return Text.ToString()
        End Function

        ''' <summary>
        ''' Layout depends on how many package URLs there are. Zero gives a dash. One or two are
        ''' shown inline, separated by &lt;br&gt;. Three or more collapse into a details element,
        ''' for example "5 Paket-URLs" with a list.
        ''' </summary>
        Private Shared Function Purls(Komponente As clsKomponente) As String
            If Komponente.Purls.Count = 0 Then
                Return "<span class=""leer"">–</span>"

            ElseIf Komponente.Purls.Count <= 2 Then
                Return String.Join("<br>", Komponente.Purls.Select(Function(u) "<code>" & E(u) & "</code>"))

            Else
                Return "<details><summary>" & Komponente.Purls.Count & " Paket-URLs</summary><ul class=""dl"">" &
                String.Concat(Komponente.Purls.Select(Function(u) "<li><code>" & E(u) & "</code></li>")) & "</ul></details>"
            End If
        End Function

        Private Shared Function Dateien(Bericht As clsKomponentenBericht) As String
            Dim Text As New StringBuilder()

            For Each Datei As clsKomponentenDatei In Bericht.Dateien
                ' Files without a component yield Nothing through ?., and E turns that into an
                ' empty cell.
                Text.Append("<tr><td><code>").Append(E(Datei.Pfad)).Append("</code></td><td>").Append(E(Datei.Komponente?.Name))
                Text.Append("</td><td>").Append(E(Datei.Dateiversion)).Append("</td>")
                Text.Append("<td>").Append(E(Datei.Hersteller)).Append("</td>")
                ' The checksum goes into its own column marked with the hash class.
                Text.Append("<td class=""hash""><code>").Append(Datei.Sha256).Append("</code></td></tr>")
            Next

            Return Text.ToString()
        End Function

    End Class

End Namespace
