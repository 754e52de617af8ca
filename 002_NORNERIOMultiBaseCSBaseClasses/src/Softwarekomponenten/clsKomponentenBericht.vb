' Builds an in-memory component report for an installation folder and writes it out as a workbook,
' an HTML page and a CycloneDX SBOM. Erstellen drives the whole path: it fixes the header data
' (folder, edition, version, channel, architecture), lets clsKomponentenInventar collect the files
' together with the clsDepsJson data for the same folder, groups the files into components against
' the embedded catalog via Zusammenfassen and Vervollstaendigen, and finally records runtime
' prerequisites from the registry, the framework and WebView2. Version must be set before
' grouping, because catalog entries can ask for the product version. Pruefen and
' PruefenMitAusgaben only return findings as text; the latter also exports into the target folder
' and then inspects the files it wrote.
Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports Microsoft.Web.WebView2.Core
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet

Namespace Softwarekomponenten

    ''' <summary>
    ''' Der Softwarekomponentenbericht des Produkts, also die Aufstellung aller
    ''' Drittanbieterkomponenten und der eigenen Komponenten und Dateien samt
    ''' Herkunft, Lizenz und Zweck.
    ''' 
    ''' Die Voraussetzungen der Laufzeit werden bei der Erstellung ermittelt und
    ''' als eigener Abschnitt geführt.
    ''' </summary>
    Public NotInheritable Class clsKomponentenBericht
        ''' <summary>Der Hersteller der eigenen Komponenten.</summary>
        Public Const Hersteller As String = "melrevik GmbH"
        ''' <summary>Die Produktfamilie, der alle Editionen angehören.</summary>
        Public Const Produkt As String = "MultiBaseCS"

        ''' <summary>Die Edition, also Home, Professional, BirdBase oder Server.</summary>
        Public Property Edition As String = ""
        ''' <summary>Die Versionsnummer aus Hauptversion, Unterversion und Build.</summary>
        Public Property Version As String = ""
        ''' <summary>Der Veröffentlichungskanal, also z.B. "latest".</summary>
        Public Property Kanal As String = ""
        ''' <summary>Die Prozessarchitektur, also "x64", "x86" oder "arm64".</summary>
        Public Property Architektur As String = ""
        ''' <summary>Der Ordnerpfad, in dem die Softwarekomponenten untersucht wurden.</summary>
        Public Property Programmordner As String = ""
        ''' <summary>Der Zeitpunkt der Erstellung.</summary>
        Public Property Erstellt As DateTimeOffset = DateTimeOffset.Now

        ''' <summary>
        ''' Die Kategorien der Komponentenliste, dem Katalog in der Reihenfolge.
        ''' </summary>
        Public Property Kategorien As New List(Of String)

        ''' <summary>
        ''' Die Komponenten und die gefundenen Dateien.
        ''' </summary>
        Public Property Komponenten As New List(Of clsKomponente)
        ''' <summary>
        ''' Alle gefundenen Dateien.
        ''' </summary>
        Public Property Dateien As New List(Of clsKomponentenDatei)

        ''' <summary>
        ''' Die Voraussetzungen aus der Laufzeit, also Betriebssystem und Laufzeit-
        ''' umgebung, Web-Laufzeit, Datenbankserver und die optionalen Treiber.
        ''' Ermittelt werden sie zur Laufzeit, siehe <see cref="LaufzeitMessen"/>.
        ''' </summary>
        Public Property Laufzeit As New List(Of clsLaufzeitMerkmal)

        ''' <summary>Berichte werden nur über <see cref="Erstellen"/> erzeugt.</summary>
        Private Sub New()
        End Sub

        Public ReadOnly Property Produktname As String
            Get
                ' With Edition "Home" this yields the product constant followed by " Home"; an
                ' empty edition leaves just the constant, with no trailing space.
                Return $"{Produkt}{If(Edition = "", "", $" {Edition}")}"
            End Get
        End Property

        Public ReadOnly Property Momentaufnahme As String
            Get
                ' The timestamp uses a fixed pattern in the current culture. PruefenMitAusgaben
                ' searches the HTML output for the word Momentaufnahme.
                Return $"Die Aufstellung ist eine Momentaufnahme " &
                       $"vom {Erstellt.ToString("dd.MM.yyyy, HH:mm")} Uhr. Sie gilt ausschließlich für " &
                       $"{Produktname} {Version} ({Kanal}, {Architektur}) in der vorgefundenen " &
                       "Installation. Mit jeder neuen Version können Komponenten hinzukommen, " &
                       "entfallen oder in anderer Version ausgeliefert werden. " &
                       "Nach einem Update ist die Aufstellung neu zu erzeugen."
            End Get
        End Property

        ''' <summary>Der Dateistamm, unter dem der Bericht erscheint.</summary>
        Public ReadOnly Property Dateistamm As String
            Get
                ' Used as the base name of all three export files. With Edition "Home" and Version
                ' "1.2.3" it gives the product constant followed by
                ' "-Home-1.2.3-Softwarekomponenten". Without an edition, that segment and its
                ' hyphen are dropped.
                Return $"{Produkt}{If(Edition = "", "", $"-{Edition}")}-{Version}-Softwarekomponenten"
            End Get
        End Property

        ''' <summary>
        ''' Erfasst den Softwarestand eines Installationsordners im
        ''' Arbeitsspeicher: Dateien, Abhängigkeiten, Katalogabgleich
        ''' und die Messung der Laufzeitvoraussetzungen.
        ''' </summary>
        ''' <param name="Programmordner">Der Installations- oder Build-Ordner, leer = Anwendungsordner.</param>
        ''' <param name="Fortschritt">Optionaler Fortschrittsbericht (bearbeitete, gesamt Dateien).</param>
        Public Shared Function Erstellen(Optional Programmordner As String = "",
                                         Optional Fortschritt As Action(Of Integer, Integer) = Nothing) As clsKomponentenBericht
            ' An empty folder falls back to the application's base directory, so a call without
            ' arguments inspects the running installation.
            If Programmordner = "" Then Programmordner = AppContext.BaseDirectory
            ' Only Major, Minor and Build of the current product version enter the report; any
            ' revision part is dropped.
            Dim Aktuelle = clsProduktVersion.Aktuell
            ' The folder is normalised to a full path without a trailing separator, so "C:\App\"
            ' and "C:\App" give the same report. GetEntryAssembly can return Nothing; the edition
            ' lookup then receives Nothing and returns an empty edition.
            Dim Bericht As New clsKomponentenBericht With {
                .Programmordner = Path.GetFullPath(Programmordner).TrimEnd(Path.DirectorySeparatorChar),
                .Edition = EditionAusProgrammname(Assembly.GetEntryAssembly()?.GetName().Name),
                .Version = $"{Aktuelle.Major}.{Aktuelle.Minor}.{Aktuelle.Build}",
                .Kanal = AktuellerKanal(),
                .Architektur = RuntimeInformation.ProcessArchitecture.ToString().ToLowerInvariant,
                .Erstellt = DateTimeOffset.Now
            }
            ' The catalog's category list is taken over as is and later drives the sort order of
            ' the components.
            Dim Katalog = clsKomponentenKatalog.Eingebettet
            Bericht.Kategorien = Katalog.Kategorien
            ' The inventory receives the folder, the clsDepsJson result for that same folder and
            ' the optional progress callback. Dateien must be filled before grouping starts.
            Bericht.Dateien = clsKomponentenInventar.Erfassen(Bericht.Programmordner,
                                                              clsDepsJson.Lesen(Bericht.Programmordner),
                                                              Fortschritt)
            ' Grouping runs after Version is set, since catalog entries with Version "produkt"
            ' copy it into their components.
            Bericht.Komponenten = Zusammenfassen(Bericht.Dateien, Katalog, Bericht.Version)
            ' Runtime prerequisites are measured on the machine running this code, not read from
            ' the inspected folder, so a report for a build folder still describes the current
            ' host.
            Bericht.Laufzeit = LaufzeitMessen()
            Return Bericht
        End Function

        ''' <summary>Die Edition aus dem Programmnamen, sonst leer.</summary>
        Public Shared Function EditionAusProgrammname(Name As String) As String
            ' Accepts the bare product name, an optional 5, an optional edition word and an
            ' optional X64 suffix, case-insensitively and anchored at both ends. For example, the
            ' product name followed by "5ProX64" matches with group 1 equal to "Pro".
            Dim Treffer = Regex.Match(If(Name, ""), "^MultiBaseCS(?:5)?(Pro|Professional|Home|Server|BirdBase)?(?:X64)?$",
                                      RegexOptions.IgnoreCase)
            ' Any other entry assembly name, and an empty or missing one, gives an empty edition,
            ' which Pruefen then reports.
            If Not Treffer.Success Then Return ""
            ' Lower-casing keeps the case labels consistent with the IgnoreCase match, so "PRO"
            ' and "pro" both map to Professional.
            Select Case Treffer.Groups(1).Value.ToLowerInvariant
                Case "pro", "professional" : Return "Professional"
                Case "home" : Return "Home"
                Case "birdbase" : Return "BirdBase"
                ' A match without an edition word leaves group 1 empty and also lands here, so the
                ' bare product name is reported as Server.
                Case Else : Return "Server"
            End Select
        End Function

        ''' <summary>
        ''' Der Veröffentlichungskanal.
        ''' </summary>
        Private Shared Function AktuellerKanal() As String
            ' Returns a fixed value, so every report carries this channel regardless of the
            ' inspected folder.
            Return "latest"
        End Function

        ''' <summary>
        ''' Die Komponenten, die sich aus den gefundenen Dateien aufbauen. Zu jeder
        ''' Datei wird die zu ihr gehörende Komponente ermittelt und ihr
        ''' zugeordnet. Katalogisierte Dateien gehen nach der Gruppierung ihres
        ''' Katalogeintrags auf: je Paket-ID, je Datei oder je Eintrag. Die
        ''' Reihenfolge der Komponenten folgt den Kategorien, innerhalb einer
        ''' Kategorie den Katalogeinträgen und dann dem Namen.
        ''' </summary>
        Friend Shared Function Zusammenfassen(Dateien As List(Of clsKomponentenDatei),
                                              Katalog As clsKomponentenKatalog,
                                              Produktversion As String) As List(Of clsKomponente)

            ' Components are keyed case-insensitively, so package IDs or paths that differ only in
            ' case merge into one component.
            Dim Komponenten As New Dictionary(Of String, clsKomponente)(StringComparer.OrdinalIgnoreCase)
            ' Remembers the catalog entry for each component, including Nothing for uncatalogued
            ' ones, for completion and sorting after the loop.
            Dim Eintraege As New Dictionary(Of clsKomponente, clsKomponentenKatalog.clsEintrag)

            For Each Datei In Dateien
                ' Katalog.Suchen yields Nothing when no entry matches the file; that case is
                ' handled first.
                Dim Eintrag = Katalog.Suchen(Datei)
                Dim Name, Schluessel As String
                If Eintrag Is Nothing Then
                    ' Uncatalogued files group by package ID when they come from a package,
                    ' otherwise by file name. The "?" prefix keeps these keys apart from catalog
                    ' keys, which always begin with an entry index.
                    Name = If(Datei.PaketTyp = "package" AndAlso Datei.PaketId <> "", Datei.PaketId, Datei.Name)
                    Schluessel = $"?{Name}"
                ElseIf Eintrag.Gruppierung = "paket" AndAlso Datei.PaketId <> "" AndAlso Not Eintrag.KeinPaket Then
                    ' Per-package grouping: for entry 3, files of packages A and B give keys "3|A"
                    ' and "3|B", so two components. Files without a package ID, or entries marked
                    ' KeinPaket, fall through to per-entry grouping below.
                    Name = Datei.PaketId
                    Schluessel = $"{Eintrag.Index}|{Name}"
                ElseIf Eintrag.Gruppierung = "datei" Then            ' Datei-Gruppe: je Pfad eine eigene Zeile
                    Name = Path.GetFileNameWithoutExtension(Datei.Name)
                    ' Keyed by the full path, so two files with the same name in different folders
                    ' stay separate rows; the display name drops the extension.
                    Schluessel = $"{Eintrag.Index}|{Datei.Pfad}"
                Else
                    ' Every other case collapses all files of the entry into one component named
                    ' after the entry, for example key "3|" for entry 3.
                    Name = Eintrag.Name
                    Schluessel = $"{Eintrag.Index}|"
                End If
                Dim Komponente As clsKomponente = Nothing
                ' Only the first file for a key creates the component and copies the catalog data;
                ' later files with the same key just join its file list.
                If Not Komponenten.TryGetValue(Schluessel, Komponente) Then
                    Komponente = New clsKomponente With {.Name = Name}
                    If Eintrag Is Nothing Then
                        Komponente.Kategorie = "Nicht katalogisiert"
                        Komponente.Hinweis = "Kein Eintrag im Katalog; Angaben aus der Datei"
                    Else
                        With Komponente
                            .Kategorie = Eintrag.Kategorie
                            .Hersteller = Eintrag.Hersteller
                            .Lizenz = Eintrag.Lizenz
                            .Zweck = Eintrag.Zweck
                            .Hinweis = Eintrag.Hinweis
                            .Art = Eintrag.Art
                            .Quelle = Eintrag.Quelle
                            .Augenmerk = Eintrag.Augenmerk
                            .Eigen = Eintrag.Eigen
                        End With
                    End If
                    ' Both dictionaries receive the same component object, which keeps
                    ' Eintraege(k) valid for every component in the sort below.
                    Komponenten.Add(Schluessel, Komponente)
                    Eintraege.Add(Komponente, Eintrag)
                End If
                ' Links both ways: the component lists the file, and the file points back to its
                ' component, which Pruefen uses to find unassigned files.
                Komponente.Dateien.Add(Datei)
                Datei.Komponente = Komponente
            Next

            ' Completion needs all files of a component, so it runs only after every file has been
            ' assigned.
            For Each Paar In Eintraege
                Vervollstaendigen(Paar.Key, Paar.Value, Produktversion)
            Next

            ' Sorts by the category's position in the catalog list, then by catalog entry index
            ' with uncatalogued components last, then by name. IndexOf gives -1 for a category
            ' missing from the list, which places such components ahead of all listed categories.
            Dim Liste = Komponenten.Values _
                .OrderBy(Function(k) Katalog.Kategorien.IndexOf(k.Kategorie)) _
                .ThenBy(Function(k) If(Eintraege(k) Is Nothing, Integer.MaxValue, Eintraege(k).Index)) _
                .ThenBy(Function(k) k.Name, StringComparer.OrdinalIgnoreCase) _
                .ToList
            ' Numbers are 1-based and follow the final sort order.
            For i = 0 To Liste.Count - 1
                Liste(i).Nummer = i + 1
            Next
            Return Liste
        End Function

        ''' <summary>
        ''' Ergänzt Pakete, Version, Hersteller, Art und Quelle einer Komponente
        ''' aus den im Ordner gefundenen Dateien.
        ''' </summary>
        Private Shared Sub Vervollstaendigen(Komponente As clsKomponente,
                                             Eintrag As clsKomponentenKatalog.clsEintrag,
                                             Produktversion As String)
            ' KeinPaket entries keep package lists and package versions out of the component, even
            ' when its files come from packages.
            Dim KeinPaket = Eintrag IsNot Nothing AndAlso Eintrag.KeinPaket
            ' Version, manufacturer and type are derived from Hauptdateien only, while the package
            ' lists use all files of the component.
            Dim Haupt As List(Of clsKomponentenDatei) = Komponente.Hauptdateien
            Dim Pakete = Komponente.Dateien.Where(Function(d) d.PaketTyp = "package" AndAlso d.PaketId <> "").ToList
            If Not KeinPaket Then
                ' Package IDs and purls are de-duplicated and sorted case-insensitively.
                Komponente.Pakete = Pakete.Select(Function(d) d.PaketId).Distinct(StringComparer.OrdinalIgnoreCase) _
                    .OrderBy(Function(s) s, StringComparer.OrdinalIgnoreCase).ToList
                Komponente.Purls = Pakete.Select(Function(d) d.Purl).Distinct(StringComparer.OrdinalIgnoreCase) _
                    .OrderBy(Function(s) s, StringComparer.OrdinalIgnoreCase).ToList
            End If

            ' Versionslinie: Sieht der Katalog die Produktversion vor, gilt sie;
            ' sonst gelten die Paketversionen, sofern es welche gibt und der Katalog
            ' nicht die Datei als Quelle nennt; andernfalls die Produkt- oder
            ' Dateiversionen der Hauptdateien.
            Dim Versionen = Haupt.Where(Function(d) d.PaketTyp = "package" AndAlso d.PaketVersion <> "") _
                    .Select(Function(d) d.PaketVersion).Distinct.ToList
            ' Example: main files from packages 13.0.1 and 9.0.0 give "13.0.1 / 9.0.0", because
            ' the sort is by string, not by numeric version. A catalog Versionsquelle of "datei"
            ' skips package versions and falls back to the file metadata below.
            If Eintrag IsNot Nothing AndAlso
               Eintrag.Version = "produkt" Then   ' Programmversion
                Komponente.Version = Produktversion
            ElseIf Not KeinPaket AndAlso
                     (Eintrag Is Nothing OrElse
                      Eintrag.Versionsquelle <> "datei") AndAlso Versionen.Count > 0 Then
                Komponente.Version = String.Join(" / ", Versionen.OrderBy(Function(s) s))
            Else
                ' Each main file contributes its product version, or its file version when that is
                ' empty. Empty results are dropped and duplicates removed; with nothing left, the
                ' version becomes "unbekannt".
                Dim Versionsliste = Haupt.Select(Function(d) If(d.Produktversion <> "", d.Produktversion, d.Dateiversion)) _
                    .Where(Function(s) s <> "").Distinct.OrderBy(Function(s) s).ToList
                Komponente.Version = If(Versionsliste.Count > 0, String.Join(" / ", Versionsliste), "unbekannt")
            End If

            ' Only fills in a manufacturer the catalog left empty. The first non-empty
            ' manufacturer among main files wins, in file order; otherwise the result is
            ' "unbekannt".
            If Komponente.Hersteller = "" Then
                Komponente.Hersteller = Haupt.Select(Function(d) d.Hersteller).Where(Function(s) s <> "").FirstOrDefault
                If Komponente.Hersteller Is Nothing Then Komponente.Hersteller = "unbekannt"
            End If

            If Komponente.Art = "" Then
                ' A main file counts as managed when it has an assembly version, and as native
                ' when it is a binary .dll without one. Both together give the mixed type and
                ' neither gives "Daten"; an .exe without an assembly version counts as neither.
                Dim Verwaltet = Haupt.Any(Function(d) d.Assemblyversion <> "")
                Dim Nativ = Haupt.Any(Function(d) d.IstBinaerdatei AndAlso d.Assemblyversion = "" AndAlso d.Pfad.EndsWith(".dll", StringComparison.OrdinalIgnoreCase))
                Komponente.Art = If(Verwaltet AndAlso Nativ, "verwaltet und nativ",
                                   If(Nativ, "nativ",
                                   If(Verwaltet, "verwaltet (.NET)", "Daten")))
            End If

            ' Own components take the class's manufacturer constant as their source. Others count
            ' as coming from NuGet once at least one purl was collected, otherwise "unbekannt".
            If Komponente.Quelle = "" Then
                Komponente.Quelle = If(Komponente.Eigen, Hersteller,
                                   If(Komponente.Purls.Count > 0, "NuGet (nuget.org)", "unbekannt"))
            End If
        End Sub

        ''' <summary>
        ''' Misst die Voraussetzungen an der Laufzeit: das Betriebssystem, die
        ''' Laufzeitumgebung, die Desktop-Laufzeit und die Web-Laufzeit. Dazu
        ''' kommen die unterstützten Datenbankserver und die optionalen Treiber
        ''' für den Datenzugriff mit Microsoft Access.
        ''' </summary>
        Private Shared Function LaufzeitMessen() As List(Of clsLaufzeitMerkmal)
            ' The first four entries are measured on this machine; database servers and optional
            ' drivers are fixed texts without SBOM fields.
            Dim Meldungen As New List(Of clsLaufzeitMerkmal) From {
                New clsLaufzeitMerkmal With {
                    .Bereich = "Betriebssystem",
                    .Wert = $"{WindowsName()} ({RuntimeInformation.OSArchitecture.ToString().ToLowerInvariant})",
                    .Erlaeuterung = "Vom Betreiber zu aktualisieren; Kennung " & RuntimeInformation.OSDescription.Trim() & "."
                }
            }
            ' Environment.Version supplies the plain version number for the SBOM, while the
            ' displayed value is the full framework description.
            Dim NetVersion = Environment.Version.ToString()
            Meldungen.Add(New clsLaufzeitMerkmal With {
                .Bereich = "Laufzeitumgebung",
                .Wert = RuntimeInformation.FrameworkDescription,
                .Erlaeuterung = "Microsoft .NET Runtime, Voraussetzung und nicht " &
                                "Teil des Setups. Sicherheitsupdates kommen über " &
                                "Microsoft Update oder eine eigene Installation.",
                .SbomName = "Microsoft .NET Runtime",
                .SbomVersion = NetVersion,
                .SbomHersteller = "Microsoft Corporation"
            })
            Dim DesktopVersion = Desktoplaufzeit()
            Meldungen.Add(New clsLaufzeitMerkmal With {
                .Bereich = "Desktop-Laufzeit",
                .Wert = "Microsoft Windows Desktop Runtime " & DesktopVersion,
                .Erlaeuterung = "Windows Forms und WPF für .NET; wird mit der .NET " &
                                "Desktop Runtime installiert.",
                .SbomName = "Microsoft Windows Desktop Runtime",
                .SbomVersion = DesktopVersion,
                .SbomHersteller = "Microsoft Corporation"
            })
            ' The SBOM name is cleared when WebView2 is missing. This compares against the exact
            ' text returned by WebViewLaufzeit, so both must be changed together.
            Dim WebView = WebViewLaufzeit()
            Meldungen.Add(New clsLaufzeitMerkmal With {
                .Bereich = "Web-Laufzeit",
                .Wert = "Microsoft Edge WebView2 Runtime " & WebView,
                .Erlaeuterung = "Für eingebettete Webinhalte. Nicht im Setup enthalten; " &
                                "Windows und Microsoft Edge halten sie aktuell.",
                .SbomName = If(WebView = "nicht installiert", "", "Microsoft Edge WebView2 Runtime"),
                .SbomVersion = WebView,
                .SbomHersteller = "Microsoft Corporation"
            })
            Meldungen.Add(New clsLaufzeitMerkmal With {
                .Bereich = "Datenbankserver",
                .Wert = "Microsoft SQL Server, Oracle Database, PostgreSQL, MySQL/MariaDB",
                .Erlaeuterung = "Nicht im Lieferumfang. Welcher Server angebunden ist, " &
                                "steht in der jeweiligen Datenbankverbindung."
            })
            Meldungen.Add(New clsLaufzeitMerkmal With {
                .Bereich = "Optionale Treiber",
                .Wert = "Microsoft Access Database Engine (ACE OLE DB)",
                .Erlaeuterung = "Nur für den Austausch mit Microsoft-Access-Dateien, nicht im " &
                                "Lieferumfang."
            })
            Return Meldungen
        End Function

        ''' <summary>Der Name der Windows-Fassung aus der Registry mit Ausgabe und Patch-Stand.</summary>
        Private Shared Function WindowsName() As String
            ' All three values come from the Windows NT CurrentVersion key; RegistryText turns
            ' missing values into empty strings.
            Dim Produkt = RegistryText("ProductName")
            Dim Ausgabe = RegistryText("DisplayVersion")
            Dim Build = RegistryText("CurrentBuild")
            Dim Patch = ""
            ' UBR stays empty when the key or the value is missing.
            Using Zeiger = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
                Dim Wert = Zeiger?.GetValue("UBR")
                If Wert IsNot Nothing Then Patch = Wert.ToString()
            End Using
            ' Die Registry nennt auch Windows 11 noch Windows 10; ab Build 22000 ist es Windows 11.
            Dim Bau As Integer
            ' Example: ProductName "Windows 10 Pro" with CurrentBuild "22000" becomes "Windows 11
            ' Pro". A missing or non-numeric build leaves the name untouched.
            If Integer.TryParse(Build, Bau) AndAlso Bau >= 22000 AndAlso
               Produkt.StartsWith("Windows 10", StringComparison.OrdinalIgnoreCase) Then
                Produkt = "Windows 11" & Produkt.Substring("Windows 10".Length)
            End If
            ' A missing ProductName still yields a usable label.
            If Produkt = "" Then Produkt = "Windows"
            ' The display version and the build are appended only when present, and the patch
            ' level only together with the build. With an empty DisplayVersion, build 22000 and no
            ' UBR, the result is "Windows 11 Pro, Build 22000".
            Return $"{Produkt}{If(Ausgabe <> "", $" {Ausgabe}", "")}{If(Build <> "", $", Build {Build}" & If(Patch <> "", $".{Patch}", ""), "")}"
        End Function

        ''' <summary>
        ''' Opens the key anew on each call and trims the value text; a missing key or value gives
        ''' an empty string.
        ''' </summary>
        Private Shared Function RegistryText(Name As String) As String
            Using Zeiger = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion")
                Dim Wert = Zeiger?.GetValue(Name)
                Return If(Wert Is Nothing, "", Wert.ToString().Trim())
            End Using
        End Function

        ''' <summary>Die Version der aktiven Microsoft .NET Windows Desktop Runtime.</summary>
        Private Shared Function Desktoplaufzeit() As String
            ' The location of the assembly that defines Windows Forms identifies the desktop
            ' runtime in use. It is empty when that assembly was not loaded from a file on disk.
            Dim Anlage = GetType(Form).Assembly.Location
            If Anlage = "" Then Return "unbekannt"
            Dim Vers = FileVersionInfo.GetVersionInfo(Anlage).ProductVersion
            ' Product versions can carry a "+" suffix with build metadata, and only the part
            ' before it is kept. A missing product version gives "unbekannt".
            Return If(Vers, "unbekannt").Split("+"c)(0)
        End Function

        ''' <summary>Die Version der aktiven Microsoft Edge WebView2 Runtime.</summary>
        Private Shared Function WebViewLaufzeit() As String
            Try
                ' Passing Nothing asks for the installed runtime rather than a fixed browser
                ' folder. A missing runtime shows up either as this exception or as an empty
                ' string, and both map to the same text.
                Dim Vers = CoreWebView2Environment.GetAvailableBrowserVersionString(Nothing, Nothing)
                Return If(String.IsNullOrWhiteSpace(Vers), "nicht installiert", Vers)
            Catch ex As WebView2RuntimeNotFoundException
                Return "nicht installiert"
            End Try
        End Function

        ''' <summary>
        ''' Prüft, ob alles Notwendige abgedeckt ist, etwa ob jede Komponente
        ''' katalogisiert ist, jede Datei einer Komponente zugeordnet ist und eine
        ''' Prüfsumme hat. Die Meldungen werden lediglich zur Kontrolle angezeigt,
        ''' die Erzeugung wird nicht daran gebunden.
        ''' </summary>
        Public Function Pruefen() As List(Of String)
            ' Only collects findings; nothing here stops an export.
            Dim Meldungen As New List(Of String)
            If Dateien.Count = 0 Then
                Meldungen.Add($"Im Programmordner {Programmordner} wurden keine Dateien gefunden.")
            End If
            If Edition = "" Then
                Meldungen.Add("Die Edition ließ sich aus dem Programmnamen nicht bestimmen.")
            End If
            ' Relies on the category text that Zusammenfassen assigns when no catalog entry
            ' matched, and lists each such component with all of its file paths.
            For Each Komponente In Komponenten.Where(Function(k) k.Kategorie = "Nicht katalogisiert")
                Meldungen.Add($"Nicht katalogisiert: {Komponente.Name} ({String.Join(", ", Komponente.Dateien.Select(Function(d) d.Pfad))})")
            Next
            For Each D In Dateien
                If D.Komponente Is Nothing Then
                    Meldungen.Add($"Keiner Komponente zugeordnet: {D.Pfad}")
                End If
                ' A checksum is accepted only with exactly 64 characters, the length of a hex
                ' SHA-256 digest.
                If D.Sha256.Length <> 64 Then
                    Meldungen.Add($"Keine Prüfsumme: {D.Pfad}")
                End If
                ' Package files need both a package version and a purl.
                If D.PaketTyp = "package" AndAlso (D.PaketVersion = "" OrElse D.Purl = "") Then
                    Meldungen.Add($"Paket ohne Version: {D.Pfad} ({D.PaketId})")
                End If
            Next
            ' Paths are compared case-insensitively, so two entries that differ only in case count
            ' as duplicates.
            Dim Mehrfach = Dateien.GroupBy(Function(d) d.Pfad, StringComparer.OrdinalIgnoreCase).Where(Function(g) g.Count > 1)
            For Each M In Mehrfach
                Meldungen.Add($"Doppelt erfasst: {M.Key}")
            Next
            ' Version and file list are checked for each component.
            For Each K In Komponenten
                If K.Version = "" Then
                    Meldungen.Add($"Ohne Version: {K.Name}")
                End If
                If K.Dateien.Count = 0 Then
                    Meldungen.Add($"Ohne Dateien: {K.Name}")
                End If
            Next
            Return Meldungen
        End Function

        ''' <summary>
        ''' Wie <see cref="Pruefen"/>, jedoch prüft er zusätzlich, ob die
        ''' Ausgaben im Zielordner erstellt wurden und vollständig sind. Auch diese
        ''' Prüfung wird nur angezeigt, nicht erzwungen.
        ''' </summary>
        Public Function PruefenMitAusgaben(Zielordner As String) As List(Of String)
            ' Exports all formats into the target folder first, so this check writes or overwrites
            ' the report files there.
            Dim Meldungen = Pruefen()
            Dim Ausgabe = Exportieren(Zielordner)
            For Each Datei In Ausgabe
                ' Each exported path must exist and must not be empty.
                If Not File.Exists(Datei) OrElse New FileInfo(Datei).Length = 0 Then
                    Meldungen.Add($"Ausgabe fehlt oder ist leer: {Datei}")
                End If
            Next
            ' Outputs are found by extension in the returned list; a format missing from the
            ' export just skips its checks.
            Dim Arbeitsmappe = Ausgabe.FirstOrDefault(Function(s) s.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase))
            If Arbeitsmappe IsNot Nothing Then
                ' Opens the workbook read-only and compares the sheet names exactly against the
                ' four expected ones.
                Using Mappe = SpreadsheetDocument.Open(Arbeitsmappe, False)
                    Dim Blaetter = Mappe.WorkbookPart.Workbook.Descendants(Of Sheet)().Select(Function(b) b.Name.Value).ToList
                    For Each Blattname In {"Übersicht", "Komponenten", "Laufzeitumgebung", "Dateien"}
                        If Not Blaetter.Contains(Blattname) Then
                            Meldungen.Add($"Excel: Blatt {Blattname} fehlt.")
                        End If
                    Next
                End Using
            End If
            Dim Seite = Ausgabe.FirstOrDefault(Function(s) s.EndsWith(".html", StringComparison.OrdinalIgnoreCase))
            If Seite IsNot Nothing Then
                Dim Inhalt = File.ReadAllText(Seite)
                If Not Inhalt.Contains("Momentaufnahme") Then
                    Meldungen.Add("HTML: Hinweis Momentaufnahme fehlt.")
                End If
                ' Product name and version are searched for in HTML-encoded form, as they would
                ' appear in markup.
                If Not Inhalt.Contains(Net.WebUtility.HtmlEncode(Produktname & " " & Version)) Then
                    Meldungen.Add("HTML: Produkt und Version fehlen.")
                End If
                ' Any remaining "{{" is taken as a template placeholder that was not replaced.
                If Inhalt.Contains("{{") Then
                    Meldungen.Add("HTML: Nicht ersetzter Platzhalter in der Vorlage.")
                End If
            End If
            Dim SBOM = Ausgabe.FirstOrDefault(Function(s) s.EndsWith(".cdx.json", StringComparison.OrdinalIgnoreCase))
            If SBOM IsNot Nothing Then
                ' SBOM checks are handed to clsKomponentenCycloneDx, which receives the raw file
                ' bytes and this report for comparison.
                Meldungen.AddRange(clsKomponentenCycloneDx.Pruefen(File.ReadAllBytes(SBOM), Me))
            End If
            Return Meldungen
        End Function

        ''' <summary>
        ''' Erzeugt die gewünschten Ausgaben im Zielordner. Die Rückgabe sind die
        ''' angelegten Dateien.
        ''' </summary>
        Public Function Exportieren(Zielordner As String,
                                    Optional Formate As eFormat = eFormat.Alle) As List(Of String)
            ' Creates the folder if needed; files with the same name are replaced below.
            Directory.CreateDirectory(Zielordner)
            Dim Angelegt As New List(Of String)
            ' Each format is written when its flag bit is set, in the order Excel, HTML,
            ' CycloneDX, which is also the order of the returned list.
            If (Formate And eFormat.Excel) <> 0 Then
                Dim Ziel = Path.Combine(Zielordner, Dateistamm & ".xlsx")
                ' The workbook is deleted first, so clsKomponentenExcel.Schreiben never meets an
                ' existing file at the target.
                If File.Exists(Ziel) Then File.Delete(Ziel)
                clsKomponentenExcel.Schreiben(Me, Ziel)
                Angelegt.Add(Ziel)
            End If
            If (Formate And eFormat.Html) <> 0 Then
                Dim Ziel = Path.Combine(Zielordner, Dateistamm & ".html")
                ' Written as UTF-8 without a byte order mark.
                File.WriteAllText(Ziel, clsKomponentenHtml.Erzeugen(Me), New UTF8Encoding(False))
                Angelegt.Add(Ziel)
            End If
            If (Formate And eFormat.CycloneDx) <> 0 Then
                Dim Ziel = Path.Combine(Zielordner, Dateistamm & ".cdx.json")
                File.WriteAllBytes(Ziel, clsKomponentenCycloneDx.Erzeugen(Me))
                Angelegt.Add(Ziel)
            End If
            Return Angelegt
        End Function

        ''' <summary>Die Anzahl der Komponenten, die nicht unsere eigenen sind.</summary>
        Public ReadOnly Property AnzahlDrittanbieter As Integer
            Get
                ' Counts components, not files; Eigen is copied from the catalog entry in
                ' Zusammenfassen.
                Return Komponenten.Where(Function(k) Not k.Eigen).Count()
            End Get
        End Property

        ''' <summary>Die Anzahl der Komponenten, die wir selbst erstellen und unterhalten.</summary>
        Public ReadOnly Property AnzahlEigen As Integer
            Get
                Return Komponenten.Where(Function(k) k.Eigen).Count()
            End Get
        End Property

        ''' <summary>Die Anzahl der Binärdateien.</summary>
        Public ReadOnly Property AnzahlBinaerdateien As Integer
            Get
                ' Counts files, not components.
                Return Dateien.Where(Function(d) d.IstBinaerdatei).Count()
            End Get
        End Property

        ''' <summary>
        ''' Die Ausgabeformate des Berichts.
        ''' </summary>
        <Flags>
        Public Enum eFormat As Integer
            ''' <summary>
            ''' Each format occupies its own bit, so values can be combined with Or and tested with
            ''' And.
            ''' </summary>
            Excel = 1 << 0
            Html = 1 << 1
            CycloneDx = 1 << 2
            ''' <summary>
            ''' Alle sets all three bits, value 7.
            ''' </summary>
            Alle = Excel Or Html Or CycloneDx
        End Enum

    End Class

End Namespace
