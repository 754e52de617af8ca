Namespace Softwarekomponenten

    ''' <summary>
    ''' Eine zum Bericht gehörende Datei mit Pfad, Größe, Prüfsumme und
    ''' eingebetteten Versionen.
    ''' </summary>
    Public NotInheritable Class clsKomponentenDatei

        ''' <summary>
        ''' Uses "/" as the separator, as Name relies on. The defaults are empty strings rather than
        ''' Nothing.
        ''' </summary>
        Public Property Pfad As String = ""
        Public Property Groesse As Long = 0
        Public Property Sha256 As String = ""
        Public Property Dateiversion As String = ""
        Public Property Produktversion As String = ""
        Public Property Hersteller As String = ""
        Public Property Produkt As String = ""
        Public Property Assemblyversion As String = ""

        ''' <summary>
        ''' Paket-Identität, mit der die Datei bei der herstellenden Stelle
        ''' geführt wird. Leer, wenn der Datei kein Paket zuzuordnen ist.
        ''' </summary>
        Public Property PaketId As String = ""

        ''' <summary>
        ''' Versionsschlüssel des Pakets bei der herstellenden Stelle.
        ''' Leer, wenn der Datei kein Paket zuzuordnen ist.
        ''' </summary>
        Public Property PaketVersion As String = ""

        ''' <summary>
        ''' Art der Paket-Identität. Leer, wenn der Datei kein Paket
        ''' zuzuordnen ist.
        ''' </summary>
        Public Property PaketTyp As String = ""

        Public Property Komponente As clsKomponente

        ''' <summary>Der Dateiname ohne Verzeichnispfad.</summary>
        Public ReadOnly Property Name As String
            Get
                ' Without a "/", LastIndexOf returns -1 and the whole path is returned. A trailing
                ' "/" gives "".
                Return Pfad.Substring(Pfad.LastIndexOf("/"c) + 1)
            End Get
        End Property

        ''' <summary>Ob es sich um eine Sprachdatei aus einem Ressourcenpaket handelt.</summary>
        Public ReadOnly Property IstRessource As Boolean
            Get
                ' These files also end in ".dll", so they count as IstBinaerdatei too.
                Return Pfad.EndsWith(".resources.dll", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>
        ''' Ob es sich um eine Programmdatei (.dll oder .exe) handelt, für
        ''' die der Bericht eine eigene Prüfsumme führt.
        ''' </summary>
        Public ReadOnly Property IstBinaerdatei As Boolean
            Get
                Return Pfad.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) OrElse
                    Pfad.EndsWith(".exe", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>
        ''' Die NuGet-Package-URL der Datei; leer, wenn der Datei kein
        ''' Paket zuzuordnen ist.
        ''' </summary>
        Public ReadOnly Property Purl As String
            Get
                ' A purl is built only when PaketTyp is exactly "package", which is
                ' case-sensitive, and PaketId and PaketVersion are both non-empty. Otherwise the
                ' result is "", and such files are left out of the package grouping.
                If Not (PaketTyp = "package" AndAlso PaketId <> "") OrElse PaketVersion = "" Then
                    Return ""
                Else
                    Return clsKomponente.NugetPurl(PaketId, PaketVersion)
                End If
            End Get
        End Property

    End Class

End Namespace
