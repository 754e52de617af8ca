Imports System.Text.Json
Imports System.Text.RegularExpressions

Namespace Softwarekomponenten

    ''' <summary>
    ''' Katalog der eingebundenen Drittanbieter Softwarekomponenten (Ressourcendatei <see cref="RessourcenName"/>)
    ''' </summary>
    Public NotInheritable Class clsKomponentenKatalog

        ''' <summary>
        ''' Name der Json-Ressourcendatei des Katalogs
        ''' </summary>
        Public Const RessourcenName As String = "NORNERIO.MultiBaseCS.BaseClasses.Softwarekomponenten.katalog.json"

        ''' <summary>
        ''' Kategoriename für nicht katalogisierte Komponenten und Nutzungsbedingungen
        ''' </summary>
        Public Const KategorieNichtKatalogisiert As String = "Nicht katalogisiert"

        Public Const KategorieEigen As String = "Eigenentwicklung (melrevik GmbH)"

        ''' <summary>
        ''' Reihenfolge der Kategorien aus der Ressourcendatei
        ''' </summary>
        Public Property Kategorien As New List(Of String)

        ''' <summary>
        ''' Alle Katalogeinträge (in Dateireihenfolge)
        ''' </summary>
        Public Property Eintraege As New List(Of clsEintrag)

        ''' <summary>
        ''' Instances are created only through Eingebettet or Lesen.
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' Lädt den eingebetteten Katalog der Programm-Assembly
        ''' </summary>
        Public Shared Function Eingebettet() As clsKomponentenKatalog

            ' The name must equal the embedded resource name exactly. A missing resource yields
            ' Nothing, which is turned into the exception below.
            Using Stream = GetType(clsKomponentenKatalog).Assembly.GetManifestResourceStream(RessourcenName)
                If Stream Is Nothing Then
                    Throw New InvalidOperationException("Der Katalog der Softwarekomponenten fehlt in der Assembly (" & RessourcenName & ").")
                End If
                Using Reader As New IO.StreamReader(Stream, Text.Encoding.UTF8)
                    Return Lesen(Reader.ReadToEnd)
                End Using
            End Using

        End Function

        ''' <summary>
        ''' Liest den Komponentenkatalog aus einer Json-Zeichenkette
        ''' </summary>
        ''' <param name="Json">Json-Zeichenkette</param>
        Public Shared Function Lesen(Json As String) As clsKomponentenKatalog

            Dim Katalog As New clsKomponentenKatalog

            ' Strips leading byte-order-mark characters so that parsing starts at the first JSON
            ' token. The parse still throws on malformed JSON.
            Using Dokument As JsonDocument = JsonDocument.Parse(Json.TrimStart(ChrW(&HFEFF)))

                Dim Wurzel = Dokument.RootElement

                Dim Prop As JsonElement

                If Wurzel.TryGetProperty("kategorien", Prop) AndAlso Prop.ValueKind = JsonValueKind.Array Then
                    For Each Element In Prop.EnumerateArray
                        If Element.ValueKind = JsonValueKind.String Then
                            Katalog.Kategorien.Add(Element.GetString())
                        End If
                    Next
                End If

                ' This runs before the entries are read. The list therefore always has at least
                ' one element for the Insert below, and the uncatalogued category is placed after
                ' every category taken from the file.
                If Not Katalog.Kategorien.Contains(KategorieNichtKatalogisiert) Then
                    Katalog.Kategorien.Add(KategorieNichtKatalogisiert)
                End If

                If Wurzel.TryGetProperty("eintraege", Prop) AndAlso Prop.ValueKind = JsonValueKind.Array Then
                    For Each Element In Prop.EnumerateArray

                        ' Index is taken before the Add, so it equals the entry's 0-based position
                        ' in Eintraege. Missing or non-string fields become "", and missing flags
                        ' become False.
                        Dim Eintrag As New clsEintrag() With {
                            .Index = Katalog.Eintraege.Count,
                            .Kategorie = Zeichenkette(Element, "kategorie"),
                            .Name = Zeichenkette(Element, "name"),
                            .Hersteller = Zeichenkette(Element, "hersteller"),
                            .Lizenz = Zeichenkette(Element, "lizenz"),
                            .Zweck = Zeichenkette(Element, "zweck"),
                            .Hinweis = Zeichenkette(Element, "hinweis"),
                            .Art = Zeichenkette(Element, "art"),
                            .Quelle = Zeichenkette(Element, "quelle"),
                            .Version = Zeichenkette(Element, "version"),
                            .Versionsquelle = Zeichenkette(Element, "versionsquelle"),
                            .Augenmerk = Wahrheitswert(Element, "augenmerk"),
                            .Eigen = Wahrheitswert(Element, "eigen"),
                            .KeinPaket = Wahrheitswert(Element, "keinPaket")
                        }

                        ' Only a non-empty string replaces the default "eintrag". A missing, empty
                        ' or non-string value keeps it.
                        Dim Gruppierung = Zeichenkette(Element, "gruppierung")
                        If Gruppierung <> "" Then
                            Eintrag.Gruppierung = Gruppierung
                        End If

                        ' The patterns are compiled here. An invalid expression throws and aborts
                        ' loading the whole catalog.
                        Eintrag.Dateien.AddRange(Muster(Element, "dateien"))
                        Eintrag.Pakete.AddRange(Muster(Element, "pakete"))

                        If Not Katalog.Kategorien.Contains(Eintrag.Kategorie) Then
                            ' Inserts before the current last category, so new categories keep
                            ' their first-seen order. If the file listed the uncatalogued category
                            ' somewhere other than last, the new category goes before whatever
                            ' happens to be last instead. An entry without a category adds "" as a
                            ' category.
                            Katalog.Kategorien.Insert(Katalog.Kategorien.Count - 1, Eintrag.Kategorie)
                        End If

                        Katalog.Eintraege.Add(Eintrag)

                    Next
                End If

            End Using

            Return Katalog

        End Function

        ''' <summary>
        ''' Sucht den passenden Katalogeintrag zu einer Komponentendatei (oder Nothing)
        ''' </summary>
        ''' <param name="Datei">Komponentendatei</param>
        Public Function Suchen(Datei As clsKomponentenDatei) As clsEintrag

            ' The first matching entry in file order wins, so overlapping patterns depend on entry
            ' order. Returns Nothing when no entry matches.
            Return Eintraege.FirstOrDefault(Function(e) e.Passt(Datei))

        End Function

        Private Shared Function Muster(Element As JsonElement, Name As String) As IEnumerable(Of Regex)

            Dim Liste As New List(Of Regex)

            Dim Prop As JsonElement

            If Element.TryGetProperty(Name, Prop) AndAlso Prop.ValueKind = JsonValueKind.Array Then
                For Each Teil In Prop.EnumerateArray
                    If Teil.ValueKind = JsonValueKind.String Then
                        ' Matching ignores case and culture. IsMatch finds the pattern anywhere in
                        ' the text unless the pattern itself uses ^ or $ anchors.
                        Liste.Add(New Regex(Teil.GetString(), RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant))
                    End If
                Next
            End If

            Return Liste

        End Function

        Private Shared Function Zeichenkette(Element As JsonElement, Name As String) As String

            Dim Prop As JsonElement

            ' JSON null, numbers and other non-string values count as missing.
            If Element.TryGetProperty(Name, Prop) AndAlso Prop.ValueKind = JsonValueKind.String Then
                Return Prop.GetString()
            End If

            Return ""

        End Function

        Private Shared Function Wahrheitswert(Element As JsonElement, Name As String) As Boolean

            Dim Prop As JsonElement

            ' Only a literal JSON true counts. The string "true" or the number 1 gives False.
            Return Element.TryGetProperty(Name, Prop) AndAlso Prop.ValueKind = JsonValueKind.True

        End Function

        ''' <summary>
        ''' Ein Eintrag des Katalogs
        ''' </summary>
        Public NotInheritable Class clsEintrag

            ''' <summary>
            ''' Position des Eintrags im Katalog
            ''' </summary>
            Public Property Index As Integer = 0

            ''' <summary>
            ''' Zuordnung zur Kategorie der Zusammenstellung
            ''' </summary>
            Public Property Kategorie As String = ""

            ''' <summary>
            ''' Name der Softwarekomponente
            ''' </summary>
            Public Property Name As String = ""

            ''' <summary>
            ''' Hersteller der Komponente
            ''' </summary>
            Public Property Hersteller As String = ""

            ''' <summary>
            ''' Lizenz der Komponente
            ''' </summary>
            Public Property Lizenz As String = ""

            ''' <summary>
            ''' Zweck der Verwendung
            ''' </summary>
            Public Property Zweck As String = ""

            ''' <summary>
            ''' Hinweis zur Verwendung der Software
            ''' </summary>
            Public Property Hinweis As String = ""

            ''' <summary>
            ''' Art des Eintrags (z.B. Dll, Runtime oder Nutzungsbedingungen)
            ''' </summary>
            Public Property Art As String = ""

            ''' <summary>
            ''' Quelltext oder Informationsquelle für die Verwendung der Komponente
            ''' </summary>
            Public Property Quelle As String = ""

            ''' <summary>
            ''' Soll auf Besonderheiten bei der Verteilung hingewiesen werden
            ''' </summary>
            Public Property Augenmerk As Boolean = False

            ''' <summary>
            ''' Die Komponente wird in Eigenentwicklung gepflegt, es bestehen daher keine Lizenzrechte Dritter
            ''' </summary>
            Public Property Eigen As Boolean = False

            ''' <summary>
            ''' Kennzeichen, dass zu der Komponente keine Installationsdatei gehört
            ''' (lizenrechtliche Vorgaben verhindern, z.B. die Verteilung)
            ''' </summary>
            Public Property KeinPaket As Boolean = False

            ''' <summary>
            ''' Art der Gruppierung der Komponente
            ''' </summary>
            Public Property Gruppierung As String = "eintrag"

            ''' <summary>
            ''' Version der Komponente
            ''' </summary>
            Public Property Version As String = ""

            ''' <summary>
            ''' Quelle der Versionsangabe (Datei oder Paket)
            ''' </summary>
            Public Property Versionsquelle As String = ""

            ''' <summary>
            ''' Muster für zugeordnete Dateien
            ''' </summary>
            Public Property Dateien As New List(Of Regex)

            ''' <summary>
            ''' Muster für zugeordnete Pakete
            ''' </summary>
            Public Property Pakete As New List(Of Regex)

            ''' <summary>
            ''' Prüft, ob der Eintrag auf die angegebene Datei zutrifft
            ''' </summary>
            ''' <param name="Datei">Datei</param>
            Public Function Passt(Datei As clsKomponentenDatei) As Boolean

                ' Maps a satellite resource assembly onto its main library name, e.g.
                ' "Xyz.resources.dll" becomes "Xyz.dll", so it matches the library's pattern. The
                ' path is matched unchanged.
                Dim Bibliothekstext = Regex.Replace(Datei.Name, "\.resources\.dll$", ".dll", RegexOptions.IgnoreCase)

                If Dateien.Any(Function(r) r.IsMatch(Datei.Pfad) OrElse r.IsMatch(Bibliothekstext)) Then
                    Return True
                End If

                ' Package patterns apply only when PaketTyp is exactly "package", compared
                ' case-sensitively. A Nothing PaketId compares equal to "" in Visual Basic, so it
                ' is skipped like an empty one.
                If Datei.PaketTyp = "package" AndAlso Datei.PaketId <> "" AndAlso
                    Pakete.Any(Function(r) r.IsMatch(Datei.PaketId)) Then
                    Return True
                End If

                Return False

            End Function

        End Class

    End Class

End Namespace
