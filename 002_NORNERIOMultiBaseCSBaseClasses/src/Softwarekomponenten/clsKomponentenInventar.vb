Imports System.Security.Cryptography

Namespace Softwarekomponenten

    ''' <summary>
    ''' Erfasst die tatsächlich ausgelieferten Programmdateien eines
    ''' Programmordners: Pfad, Prüfsumme und - für Binärdateien - die eingebette
    ''' Dateiversion. Die Zuordnung zu einer Paket-Komponente kommt rein aus der
    ''' Datei <c>deps.json</c> (siehe <see cref="clsDepsJson"/>).
    ''' </summary>
    Public NotInheritable Class clsKomponentenInventar

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Erfasst rekursiv alle Dateien unterhalb des Programmordners. Die
        ''' Pfade sind ordnerrelativ (Kennung zum Abgleich) und liegen als
        ''' Schrägstrich-Pfade in der benannten Form vor.
        ''' </summary>
        Public Shared Function Erfassen(Ordner As String, Deps As clsDepsJson,
                                 Optional Fortschritt As Action(Of Integer, Integer) = Nothing) As List(Of clsKomponentenDatei)
            Dim Wurzel As String = System.IO.Path.GetFullPath(Ordner).TrimEnd(System.IO.Path.DirectorySeparatorChar) &
                System.IO.Path.DirectorySeparatorChar

            ' Sorting ordinally, ignoring case, keeps the list order the same between runs
            ' whatever order the file system enumerates in.
            Dim Dateien As New List(Of String)(System.IO.Directory.GetFiles(Wurzel, "*", System.IO.SearchOption.AllDirectories).
                Where(Function(s) Not IstEntwicklungsdatei(s)).
                OrderBy(Function(s) s, System.StringComparer.OrdinalIgnoreCase))

            Dim Ergebnis As New List(Of clsKomponentenDatei)

            For i As Integer = 0 To Dateien.Count - 1
                ' Turns the path into a forward-slash relative key for the deps lookup, e.g.
                ' "runtimes\win\a.dll" becomes "runtimes/win/a.dll".
                Ergebnis.Add(Lesen(Dateien(i), Dateien(i).Substring(Wurzel.Length).Replace(System.IO.Path.DirectorySeparatorChar, "/"c), Deps))

                If Fortschritt IsNot Nothing Then
                    ' Reported as (done, total), so the last call is (Count, Count); an empty
                    ' folder never calls back.
                    Fortschritt(i + 1, Dateien.Count)
                End If
            Next

            Return Ergebnis
        End Function

        ''' <summary>
        ''' .pdb (Debug-Symbole) und .xml (Entwicklerdokumentation) werden nicht
        ''' inventarisiert, da sie nicht zum Produkt gehören: weder für den
        ''' Betreiber noch für die SBOM sind sie von Interesse.
        ''' </summary>
        Private Shared Function IstEntwicklungsdatei(Datei As String) As Boolean
            If Datei.EndsWith(".pdb", StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If

            ' An .xml file is skipped only beside a .dll or .exe of the same base name: Foo.xml
            ' next to Foo.dll is dropped, a lone settings.xml is kept.
            If Datei.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                Dim Wurzel As String = Datei.Substring(0, Datei.Length - 4)

                Return System.IO.File.Exists(Wurzel & ".dll") OrElse System.IO.File.Exists(Wurzel & ".exe")
            End If

            Return False
        End Function

        Private Shared Function Lesen(Datei As String, Pfad As String, Deps As clsDepsJson) As clsKomponentenDatei
            Dim D As New clsKomponentenDatei With {
                .Pfad = Pfad,
                .Groesse = New System.IO.FileInfo(Datei).Length,
                .Sha256 = Pruefsumme(Datei)
            }

            If D.IstBinaerdatei Then
                Dim Info As FileVersionInfo = FileVersionInfo.GetVersionInfo(Datei)

                D.Dateiversion = (If(Info.FileVersion, "")).Trim()
                ' Everything after "+" is cut off, so "8.0.1+build" becomes "8.0.1".
                D.Produktversion = (If(Info.ProductVersion, "")).Split("+"c)(0).Trim()
                D.Hersteller = (If(Info.CompanyName, "")).Trim()
                D.Produkt = (If(Info.ProductName, "")).Trim()
                D.Assemblyversion = Assemblyversion(Datei)
            End If

            ' Non-binary files are looked up with an empty file version; without a match the
            ' package fields stay unset.
            Dim Eintrag As clsDepsJson.clsEintrag = Deps.Suchen(Pfad, D.Dateiversion)

            If Eintrag IsNot Nothing Then
                D.PaketId = Eintrag.PaketId
                D.PaketVersion = Eintrag.PaketVersion
                D.PaketTyp = Eintrag.Typ
            End If

            Return D
        End Function

        Public Shared Function Pruefsumme(Datei As String) As String
            ' Sharing write and delete lets the hash be taken while another process holds the file
            ' open.
            Using Strom As New System.IO.FileStream(Datei, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite Or System.IO.FileShare.Delete)
                Return BitConverter.ToString(SHA256.Create().ComputeHash(Strom)).Replace("-", "").ToLowerInvariant()
            End Using
        End Function

        Private Shared Function Assemblyversion(Datei As String) As String
            Try
                ' Native DLLs without managed metadata raise BadImageFormatException and get an
                ' empty version; any other error propagates to the caller.
                Return System.Reflection.AssemblyName.GetAssemblyName(Datei).Version.ToString()
            Catch ex As BadImageFormatException
                Return ""
            End Try
        End Function

    End Class

End Namespace
