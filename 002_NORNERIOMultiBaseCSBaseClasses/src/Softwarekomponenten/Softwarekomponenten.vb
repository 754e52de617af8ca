Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraSplashScreen

Namespace Softwarekomponenten

   ''' <summary>
   ''' Eine einzelne Softwarekomponente der Installation mit ihren NuGet-Paketen
   ''' und den zugehörigen Dateien im Programmordner.
   ''' </summary>
   Public NotInheritable Class clsKomponente

      ''' <summary>
      ''' Laufende Nummer der Komponente in der Aufstellung.
      ''' </summary>
      Public Property Nummer As Integer = 0

      ''' <summary>
      ''' Quelle und Kategorie aus der Sicht des Bearbeiters: Kernprogramm,
      ''' Eigenentwicklung, Partnermodul, Drittanbieter.
      ''' </summary>
      Public Property Kategorie As String = ""

      ''' <summary>
      ''' Name der Komponente.
      ''' </summary>
      Public Property Name As String = ""

      ''' <summary>
      ''' Hersteller der Komponente.
      ''' </summary>
      Public Property Hersteller As String = ""

      ''' <summary>
      ''' Version der Komponente.
      ''' </summary>
      Public Property Version As String = ""

      ''' <summary>
      ''' Lizenz der Komponente, soweit bekannt.
      ''' </summary>
      Public Property Lizenz As String = ""

      ''' <summary>
      ''' Verwendungszweck aus Sicht des Programmes.
      ''' </summary>
      Public Property Zweck As String = ""

      ''' <summary>
      ''' Art der Komponente (Binäre Bibliothek, ...).
      ''' </summary>
      Public Property Art As String = ""

      ''' <summary>
      ''' Bezugsquelle der Softwarekomponente.
      ''' </summary>
      Public Property Quelle As String = ""

      ''' <summary>
      ''' Hinweis zur Einschätzung der Bedeutung oder des Risikos, muss nicht nur negativ sein.
      ''' </summary>
      Public Property Hinweis As String = ""

      ''' <summary>
      ''' Dient als Markierung zur Aufmerksamkeit. Bitte immer mit einer entsprechenden
      ''' Erklärung im Hinweis verbinden.
      ''' </summary>
      Public Property Augenmerk As Boolean = False

      ''' <summary>
      ''' True, wenn die Komponente in unserem Hause entwickelt wurde,
      ''' bspw. Kundenindividual- oder Partnermodul.
      ''' </summary>
      Public Property Eigen As Boolean = False

      ''' <summary>
      ''' NuGet-Pakete, aus denen die Komponente stammt.
      ''' </summary>
      Public Property Pakete As New List(Of String)

      ''' <summary>
      ''' Package URLs (purl) der Pakete in der international genormten Form nach
      ''' https://github.com/package-url/purl-spec für den CycloneDX-Export.
      ''' </summary>
      Public Property Purls As New List(Of String)

      ''' <summary>
      ''' Dateien der Komponente im Programmordner.
      ''' </summary>
      Public Property Dateien As New List(Of clsKomponentenDatei)

      ''' <summary>
      ''' Die wesentlichen Dateien der Komponente, d. h. die Binärdateien ohne
      ''' Ressourcen-Nebendateien. Fällt die Auswahl leer aus, gilt jede vorliegende
      ''' Datei als wesentlich.
      ''' </summary>
      Public ReadOnly Property Hauptdateien As List(Of clsKomponentenDatei)
         Get
            Dim L As List(Of clsKomponentenDatei)

            L = Dateien.
               Where(Function(d) d.IstBinaerdatei AndAlso Not d.IstRessource).
               ToList()

            ' A component with only resource files or non-binary files would otherwise show no
            ' main files. In that case every file counts. If Dateien is empty, the result is empty
            ' too.
            If L.Count = 0 Then L = Dateien.ToList()

            Return L
         End Get
      End Property

      ''' <summary>
      ''' Package URL eines Nuget-Paketes nach https://github.com/package-url/purl-spec.
      ''' </summary>
      Public Shared Function NugetPurl(PaketId As String, PaketVersion As String) As String
         Return "pkg:nuget/" & Uri.EscapeDataString(PaketId) & "@" & Uri.EscapeDataString(PaketVersion)
      End Function

   End Class

   ''' <summary>
   ''' Vorgefundener Eintrag der technischen Laufzeitumgebung.
   ''' </summary>
   Public NotInheritable Class clsLaufzeitMerkmal

      ''' <summary>
      ''' Bereich der Laufzeitumgebung, bspw. Des Frameworks, des Betriebssystems.
      ''' </summary>
      Public Property Bereich As String = ""

      ''' <summary>
      ''' Vorgefundener Wert, ausformulierte Fassung von Bereich, Framework, z.B.
      ''' .NET 10.0
      ''' </summary>
      Public Property Wert As String = ""

      ''' <summary>
      ''' Erklärung / Bedeutung, die im Bericht ausgegeben wird.
      ''' </summary>
      Public Property Erlaeuterung As String = ""

      ''' <summary>
      ''' Angabe, unter welchem Namen das Framework in der SBOM aufgeführt wird.
      ''' </summary>
      Public Property SbomName As String = ""

      ''' <summary>
      ''' Angabe, unter welcher Version das Framework in der SBOM aufgeführt wird.
      ''' </summary>
      Public Property SbomVersion As String = ""

      ''' <summary>
      ''' Hersteller, der in der SBOM aufgeführt wird.
      ''' </summary>
      Public Property SbomHersteller As String = ""

   End Class

   ''' <summary>
   ''' Schreibt den Bericht über die Softwarekomponenten in eine Excel-Datei.
   ''' </summary>
   Public NotInheritable Class clsKomponentenExcel

      ''' <summary>
      ''' Only shared members, so no instances.
      ''' </summary>
      Private Sub New()
      End Sub

      ''' <summary>
      ''' Schreibt den Bericht in die angegebene Excel-Datei.
      ''' </summary>
      Public Shared Sub Schreiben(Bericht As clsKomponentenBericht, Datei As String)

         Dim DS As New DataSet()
         Dim Uebersicht As DataTable
         Dim Komponenten As DataTable
         Dim Laufzeit As DataTable
         Dim Dateien As DataTable
         Dim Xlsx As clsXLSX

         Uebersicht = Tabelle("Übersicht", "Angabe", "Wert")
         ' The order of this array is the order of the rows on the overview sheet.
         For Each Zeile As String() In {
            New String() {"Produkt", Bericht.Produktname},
            New String() {"Version", Bericht.Version & " (" & Bericht.Kanal & ")"},
            New String() {"Architektur", Bericht.Architektur},
            New String() {"Hersteller", "melrevik GmbH"},
            New String() {"Erstellt am", Bericht.Erstellt.ToString("dd.MM.yyyy HH:mm:ss zzz")},
            New String() {"Programmordner", Bericht.Programmordner},
            New String() {"Komponenten gesamt", Bericht.Komponenten.Count.ToString()},
            New String() {"davon Eigenentwicklung", Bericht.AnzahlEigen.ToString()},
            New String() {"davon Drittanbieter", Bericht.AnzahlDrittanbieter.ToString()},
            New String() {"Dateien im Programmordner", Bericht.Dateien.Count.ToString()},
            New String() {"Wichtiger Hinweis", Bericht.Momentaufnahme},
            New String() {"Erhebungsverfahren", "Ausgewertet wurde der Programmordner dieser " &
                          "Installation. Hersteller und Versionen stammen aus den Versionsressourcen der " &
                          "Dateien, die NuGet-Pakete aus den deps.json der Programme, Zweck und Lizenz " &
                          "aus dem Katalog von MultiBaseCS. Das Blatt Dateien führt jede Datei mit " &
                          "SHA-256-Prüfsumme."}}
            ' The cast passes the two strings as the values of the two columns "Angabe" and
            ' "Wert".
            Uebersicht.Rows.Add(CType(Zeile, Object()))
         Next
         DS.Tables.Add(Uebersicht)

         Komponenten = Tabelle("Komponenten", "Nr.", "Komponente", "Hersteller", "Version",
                               "Kategorie", "Art", "NuGet-Paket(e)", "Package URL (purl)",
                               "Lizenz (soweit bekannt)", "Verwendungszweck", "Bezugsquelle",
                               "Anzahl Dateien", "Hauptdateien", "Hinweis", "Besonderes Augenmerk")
         For Each Komponente As clsKomponente In Bericht.Komponenten
            ' The values must keep the same order and count as the 15 columns above. A shifted
            ' entry lands silently in the wrong column.
            Komponenten.Rows.Add(New Object() {Komponente.Nummer.ToString(),
                                               Komponente.Name,
                                               Komponente.Hersteller,
                                               Komponente.Version,
                                               Komponente.Kategorie,
                                               Komponente.Art,
                                               String.Join(", ", Komponente.Pakete),
                                               String.Join(Environment.NewLine, Komponente.Purls),
                                               Komponente.Lizenz,
                                               Komponente.Zweck,
                                               Komponente.Quelle,
                                               Komponente.Dateien.Count.ToString(),
                                               String.Join(", ", Komponente.Hauptdateien.Select(Function(d) d.Name).
                                                           Distinct(StringComparer.OrdinalIgnoreCase)),
                                               Komponente.Hinweis,
                                               If(Komponente.Augenmerk, "ja", "")})
         Next
         DS.Tables.Add(Komponenten)

         Laufzeit = Tabelle("Laufzeitumgebung", "Bereich", "Vorgefunden", "Erläuterung")
         For Each Merkmal As clsLaufzeitMerkmal In Bericht.Laufzeit
            Laufzeit.Rows.Add(New Object() {Merkmal.Bereich, Merkmal.Wert, Merkmal.Erlaeuterung})
         Next
         DS.Tables.Add(Laufzeit)

         Dateien = Tabelle("Dateien",
                           "Datei (relativ zum Programmordner)", "Komponente", "Dateiversion",
                           "Produktversion", "Assemblyversion", "Hersteller (lt. Datei)",
                           "Produkt (lt. Datei)", "NuGet-Paket", "Paketversion",
                           "Package URL (purl)", "Größe (Byte)", "SHA-256")
         For Each Eintrag As clsKomponentenDatei In Bericht.Dateien
            ' Paths are shown with backslashes, as on Windows. Files without an assigned component
            ' get an empty cell.
            Dateien.Rows.Add(New Object() {Eintrag.Pfad.Replace("/"c, "\"c),
                                           If(Eintrag.Komponente?.Name, ""),
                                           Eintrag.Dateiversion,
                                           Eintrag.Produktversion,
                                           Eintrag.Assemblyversion,
                                           Eintrag.Hersteller,
                                           Eintrag.Produkt,
                                           If(Eintrag.PaketTyp = "package", Eintrag.PaketId, ""),
                                           If(Eintrag.PaketTyp = "package", Eintrag.PaketVersion, ""),
                                           Eintrag.Purl,
                                           Eintrag.Groesse.ToString(),
                                           Eintrag.Sha256})
         Next
         DS.Tables.Add(Dateien)

         Xlsx = New clsXLSX
         ' A False return becomes an exception, so no caller reports a report that was never
         ' written.
         If Xlsx.DataSetToExcel(DS, Datei) = False Then
            Throw New InvalidOperationException("Die Excel-Datei " & Datei &
                                                " ließ sich nicht schreiben.")
         End If
      End Sub

      ''' <summary>
      ''' Every column is typed as String. Numbers such as size and count are therefore written as
      ''' text.
      ''' </summary>
      Private Shared Function Tabelle(Name As String, ParamArray Spalten As String()) As DataTable

         Dim T As New DataTable(Name)

         For Each Spalte As String In Spalten
            T.Columns.Add(Spalte, GetType(String))
         Next
         Return T
      End Function

   End Class

   ''' <summary>
   ''' Steuert den Export der Softwarekomponenten in den Bericht
   ''' </summary>
   Public NotInheritable Class clsKomponentenExport

      ''' <summary>
      ''' Kommandozeilen-Schalter, mit dem das Programm ohne Oberfläche den Programmordner
      ''' nach Softwarekomponenten auswertet.
      ''' </summary>
      Public Const Schalter As String = "-softwarekomponenten"

      ''' <summary>
      ''' Only shared members, so no instances.
      ''' </summary>
      Private Sub New()
      End Sub

      ''' <summary>
      ''' Zielordner für die Aufstellung aus der Kommandozeile; ohne Ordnerangabe der
      ''' aktuelle Ordner, ohne Schalter Nothing.
      ''' </summary>
      Public Shared Function ZielAusKommandozeile(Argumente As IList(Of String)) As String

         Dim Beiwert As String
         Dim Teile As List(Of String)
         Dim MitVorgabe As String

         For I As Integer = 0 To Argumente.Count - 1
            Beiwert = Argumente(I).Trim()
            If Beiwert.StartsWith(Schalter, StringComparison.OrdinalIgnoreCase) = False Then
               Continue For
            End If
            Beiwert = Beiwert.Substring(Schalter.Length)
            If Beiwert <> "" AndAlso Beiwert.StartsWith("=") = False Then
               Continue For
            End If
            ' Only the first switch found counts. It accepts "-softwarekomponenten" alone or
            ' followed directly by "=" and a folder. A longer argument with the same beginning,
            ' such as "-softwarekomponentenX", is skipped.
            Teile = New List(Of String) From {Beiwert.TrimStart("="c)}
            ' A folder containing spaces may arrive split over several arguments. They are
            ' collected until the next argument beginning with "-" or "/". Example:
            ' {"-softwarekomponenten=C:\Eigene", "Dateien", "-x"} gives "C:\Eigene Dateien".
            For J As Integer = I + 1 To Argumente.Count - 1
               If Argumente(J).StartsWith("-") OrElse Argumente(J).StartsWith("/") Then
                  Exit For
               End If
               Teile.Add(Argumente(J))
            Next
            ' Surrounding quotes are removed after joining, so "\"C:\Eigene Dateien\"" also yields
            ' the bare path. If nothing is left, the current directory is used.
            MitVorgabe = String.Join(" ", Teile).Trim().Trim(""""c)
            Return If(MitVorgabe = "", Environment.CurrentDirectory, MitVorgabe)
         Next
         Return Nothing
      End Function

      ''' <summary>
      ''' Die Aufstellung der Softwarekomponenten steht nur in den Editionen Server
      ''' und BirdBase zur Verfügung.
      ''' </summary>
      Public Shared Function IstVerfuegbar(Edition As String) As Boolean

         ' The comparison is exact and case-sensitive. "server", for example, does not count.
         Return Edition = "Server" OrElse
                Edition = "BirdBase"
      End Function

      ''' <summary>
      ''' Fragt den Zielordner ab und stellt die Aufstellung der Softwarekomponenten auf.
      ''' </summary>
      Public Shared Async Sub MitDialog(Besitzer As Form, Titel As String)

         Dim Pfad As String
         Dim Splash As IOverlaySplashScreenHandle
         Dim Erzeugt As List(Of String)

         Using FBD As New FolderBrowserDialog
            FBD.Description = "Ordner für die Aufstellung der " &
                              "Softwarekomponenten (Excel, HTML und CycloneDX)"
            FBD.ShowNewFolderButton = True
            ' The dialog starts in the user's documents folder.
            FBD.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            ' Cancelling the dialog ends here, before any file is created.
            If FBD.ShowDialog(Besitzer) <> DialogResult.OK Then
               Exit Sub
            End If
            Pfad = FBD.SelectedPath
         End Using

         ' Splash starts as Nothing so that the Finally block can tell whether an overlay was
         ' shown at all.
         Splash = Nothing
         Try
            ' An overlay is only shown over an owner form. Without Besitzer the export runs
            ' without it.
            If Besitzer IsNot Nothing Then
               Splash = SplashScreenManager.ShowOverlayForm(Besitzer)
            End If
            'Die Auswertung des Programmordners kann eine Weile dauern und soll die
            'Anwendung nicht einfrieren.
            Erzeugt = Await Task.Run(Function() clsKomponentenBericht.Erstellen("", Nothing).Exportieren(Pfad, clsKomponentenBericht.eFormat.Alle))
         Catch Ex As Exception
            clsTaskDialog.ZeigeMeldung(Nothing, "Softwarekomponenten nicht gespeichert",
                                       "Die Aufstellung der Softwarekomponenten ließ sich nicht speichern:" &
                                       Environment.NewLine & Environment.NewLine & Ex.Message,
                                       Titel, MessageBoxButtons.OK, MessageBoxIcon.Error,
                                       MessageBoxDefaultButton.Button1)
            Exit Sub
         Finally
            ' The overlay is closed even when the export fails.
            If Splash IsNot Nothing Then SplashScreenManager.CloseOverlayForm(Splash)
         End Try

         ' Only the file names are listed, because all files lie in the chosen folder, which is
         ' opened afterwards.
         clsTaskDialog.ZeigeMeldung(Nothing, "Softwarekomponenten gespeichert",
                                    "Die Aufstellung der Softwarekomponenten wurde gespeichert:" &
                                    Environment.NewLine & Environment.NewLine &
                                    String.Join(Environment.NewLine,
                                                Erzeugt.Select(Function(s) Path.GetFileName(s))) &
                                    Environment.NewLine & Environment.NewLine &
                                    "Sie ist eine Momentaufnahme dieser Installation. " &
                                    "Nach einem Update bitte neu erzeugen.",
                                    Titel, MessageBoxButtons.OK, MessageBoxIcon.Information,
                                    MessageBoxDefaultButton.Button1)
         ' The null-conditional call lets Oeffnen return Nothing without an error.
         clsProzess.Oeffnen(Pfad)?.Dispose()
      End Sub

   End Class

End Namespace
